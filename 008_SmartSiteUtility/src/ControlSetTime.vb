' Keeps a list of times of day in Times and shows it in TimeList, with one list entry per time at
' the same index. Hour and Minute pick a time; adding inserts it in sorted order unless its text
' is already shown, and removing drops the same index from both lists. Picking a list entry copies
' its time into Hour and Minute, and changing either of them selects the matching entry. The
' context menu's first item shows the chosen minute.
Imports Brilavel.SmartSite.Lib

Public Class ControlSetTime
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

    End Sub
    Sub New(ByVal Data As List(Of DateTime))
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        If Data IsNot Nothing Then
            ' The caller's list object is used itself, not copied, so edits made here show up in
            ' the caller's list.
            Times = Data
        End If

    End Sub
    Private Times As New List(Of DateTime)
    Private Sub ControlSetTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TimeList.ContextMenu = Me.Con
        ' SetListBox runs first because setting the combo indices in SetComboItem fires
        ' SelectList, which looks for a matching entry in TimeList.
        SetListBox()
        SetComboItem()
    End Sub
    Private Sub SetComboItem()
        For i As Integer = 0 To 23
            Hour.Items.Add(i)
        Next
        For i As Integer = 0 To 59
            Minute.Items.Add(i.ToString("00"))
        Next
        Hour.SelectedIndex = 0
        Minute.SelectedIndex = 0
    End Sub
    Private Sub SetListBox()
        TimeList.Items.Clear()

        For Each t As DateTime In Times
            ' The hour is not padded and the minute has two digits, for example "7" and "05". This
            ' matches Hour.Text and Minute.Text, so the text search in AddButton_Click and
            ' SelectList finds the entry.
            TimeList.Items.Add(String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, t.Hour.ToString, t.Minute.ToString("00")))
        Next
    End Sub
    ''' <summary>
    ''' タイムリスト取得用関数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property GetTimes() As List(Of DateTime)
        Get
            Return Times
        End Get
    End Property
    ''' <summary>
    ''' 初期化用関数
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks>
    ''' 初期タイムリストの作成に使うメソッド
    ''' </remarks>
    Public Sub SetTimes(ByVal t As List(Of DateTime))
        If t IsNot Nothing Then
            Times = t
            SetListBox()
        End If
    End Sub
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim dt As New DateTime
        For i As Integer = 0 To TimeList.Items.Count - 1
            ' A duplicate is found by comparing display text, not DateTime values.
            If TimeList.Items(i).ToString = String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, Hour.Text, Minute.Text) Then
                MsgBox(String.Format(My.Resources.ControlSetTime_Res.Res_AddError, TimeList.Items(i).ToString))
                Exit Sub
            End If
        Next
        ' Every entry uses the date 1/1/1, so sorting and IndexOf depend only on hour and minute.
        ' The combo texts are converted to Integer here.
        dt = New DateTime(1, 1, 1, Hour.Text, Minute.Text, 0)
        Times.Add(dt)
        Times.Sort()
        ' After sorting, the index of the new time is also its position in TimeList, which keeps
        ' both lists aligned. Example: Times holds 1:00 and 3:00; adding 2:00 gives index 1, so
        ' its text goes between them.
        TimeList.Items.Insert(Times.IndexOf(dt), String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, Hour.Text, Minute.Text))
        SelectList()
    End Sub
    ''' <summary>
    ''' 開始時刻選択
    ''' </summary>
    ''' <remarks>
    ''' 2012年度分 検収確認事項:No.7
    ''' </remarks>
    Private Sub SelectList()
        ' IndexOf returns -1 when no entry has this text, and setting SelectedIndex to -1 clears
        ' the selection.
        Dim index As Integer = TimeList.Items.IndexOf(String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, Hour.Text, Minute.Text))
        TimeList.SelectedIndex = index
    End Sub
    Private Sub RemoveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove.Click
        If TimeList.SelectedIndex >= 0 Then
            ' The selected index is the same in both lists, so removing it from each keeps them
            ' aligned.
            Times.RemoveAt(TimeList.SelectedIndex)
            TimeList.Items.RemoveAt(TimeList.SelectedIndex)
        End If
    End Sub

    Private Sub TimeList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeList.SelectedIndexChanged
        Dim list As ListBox = CType(sender, ListBox)
        If list.SelectedIndex >= 0 Then
            Dim index As Integer = list.SelectedIndex
            ' The index into Times works only while TimeList and Times stay aligned.
            Hour.Text = Times(index).Hour
            Minute.Text = Times(index).Minute.ToString("00")
        End If
    End Sub
    ''' <summary>
    ''' listboxの表示
    ''' カウント及び開始時刻選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 2012年度分 検収確認事項:No.7
    ''' </remarks>
    Private Sub Hour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hour.SelectedIndexChanged, Minute.SelectedIndexChanged
        Dim cmb As ComboBox = CType(sender, ComboBox)

        'カウント
        SelectList()

        ' The Tag tells the Minute combo apart from the Hour combo, because both are handled here.
        If CType(cmb.Tag, String) = "Minute" Then
            Con.MenuItems(0).Text = String.Format(My.Resources.ControlSetTime_Res.Res_TimeMinuteSet, cmb.Text)
        End If

    End Sub
    ''' <summary>
    ''' リストボックス有効/無効
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 2012年度分 検収番号一覧 No.18 「FuncSettingWnd [参照]不正な値が設定されている」
    ''' </remarks>
    Private Sub TimeList_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeList.EnabledChanged
        Dim list As ListBox = CType(sender, ListBox)
        If list.Enabled Then
            SelectList()
        Else
            ' A disabled list shows no selection; enabling it again reselects the entry that
            ' matches Hour and Minute.
            list.SelectedIndex = -1
        End If
    End Sub

    Private Sub HourTimes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HourTimes.Click
        Times.Clear()
        TimeList.Items.Clear()
        For h As Integer = 0 To 23
            ' This builds 24 entries at the current minute. For example, minute "15" gives 0:15
            ' through 23:15. Hours rise, so each new time sorts to the end.
            Dim dt As New DateTime(1, 1, 1, h, Minute.Text, 0)
            Times.Add(dt)
            Times.Sort()
            TimeList.Items.Insert(Times.IndexOf(dt), String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, CStr(h), Minute.Text))

        Next
        SelectList()
    End Sub

    Private Sub AllRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllRemove.Click
        Times.Clear()
        TimeList.Items.Clear()
    End Sub
    ''' <summary>
    ''' デバッグ時の設定
    ''' </summary>
    ''' <remarks>
    ''' デバッグ設定追加
    ''' </remarks>
    Public Sub DebugSet()
        If Me.Enabled Then
            Times.Clear()
            TimeList.Items.Clear()

            Dim st As New DateTime(1, 1, 1, 0, 0, 0)
            ' A 60-second step over one day gives 1440 entries, one per minute. They are made in
            ' order, so no sort is needed.
            For i As Integer = 0 To 24 * 60 * 60 - 1 Step 60
                Dim dt As DateTime = st.AddSeconds(i)

                Times.Add(dt)

                TimeList.Items.Add(String.Format(My.Resources.ControlSetTime_Res.Res_TimeList, dt.Hour.ToString, dt.Minute.ToString("00")))

            Next
            SelectList()
        End If
    End Sub
    Private Sub InitResources()
        '初期設定追加
        AddButton.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_add
        Label1.Text = My.Resources.ControlSetTime_Res.Res_Hour
        Label2.Text = My.Resources.ControlSetTime_Res.Res_Minute
        Remove.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_delete
        Label3.Text = My.Resources.ControlSetTime_Res.Res_AppointTime
        HourTimes.Text = My.Resources.ControlSetTime_Res.Res_HourTimes
        AllRemove.Text = My.Resources.ControlSetTime_Res.ResAllRemove
    End Sub
End Class
