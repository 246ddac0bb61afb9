''' <summary>
''' Edits a list of clock times held in Times and mirrored, index for index, in the TimeList list
''' box, with the Hour and Minute combo boxes choosing the time to add and following the list
''' selection. Times and TimeList must stay in the same order, because removal and selection use one
''' index for both; adding keeps Times sorted and inserts the display text at the matching position.
''' Entries are compared by their formatted text, with the hour unpadded and the minute in two
''' digits, so each place that builds that text uses the same resource format. Callers pass a list
''' in through the constructor or SetTimes and read the edited list back with GetTimes.
''' </summary>
Public Class ControlSetTime
    ''' <summary>時刻リスト</summary>
    Private Times As List(Of Date)
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        '
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' Runs after InitializeComponent because it sets captions on controls created there.
        Me.InitResources()
        '
        Times = New List(Of Date)
    End Sub
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="Data">時刻データ</param>
    Public Sub New(ByVal Data As List(Of Date))
        ModuleFormTool.AutoScaleModeSetting(Me)
        '
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        Me.InitResources()
        '
        If Data IsNot Nothing Then
            Me.SetTimes(Data)
        Else
            ' SetTimes ignores Nothing, so without this branch Times would stay Nothing.
            Times = New List(Of Date)
        End If
    End Sub
    ''' <summary>
    ''' ロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlSetTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        TimeList.ContextMenu = Con
        '
        SetListBox()
        ' Runs after SetListBox so that setting the initial combo selection, which fires
        ' SelectList, finds the list already filled.
        SetComboItem()

    End Sub
    ''' <summary>
    ''' コンボボックスのアイテム追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetComboItem()
        ' Hour items are integers, so their text is unpadded ("9"), which matches
        ' Date.Hour.ToString in SetListBox.
        For index As Integer = 0 To 23
            Hour.Items.Add(index)
        Next
        For index As Integer = 0 To 59
            ' Minutes are stored as two-digit strings ("05") to match the "00" format used for the
            ' list text.
            Minute.Items.Add(index.ToString("00"))
        Next
        Hour.SelectedIndex = 0
        Minute.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' リストボックス－時刻の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetListBox()
        TimeList.Items.Clear()
        For Each datetime As Date In Times
            TimeList.Items.Add(String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, datetime.Hour.ToString, datetime.Minute.ToString("00")))
        Next
    End Sub
    ''' <summary>
    ''' 時刻リスト取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>この時刻リストが追加削除された状態で返り値となる</remarks>
    Public Function GetTimes() As List(Of Date)
        ' Returns the live list rather than a copy, so edits made later in the control also show
        ' in the returned list.
        Return Times
    End Function
    ''' <summary>
    ''' 時刻リストの設定
    ''' </summary>
    ''' <param name="t">渡す時刻リスト</param>
    ''' <remarks></remarks>
    Public Sub SetTimes(ByVal t As List(Of Date))
        If t IsNot Nothing Then
            ' Copies the caller's list, so edits made here do not change it; the given order is
            ' kept and not sorted.
            Times = New List(Of Date)(t)
            '
            SetListBox()
        End If
    End Sub
    ''' <summary>
    ''' 追加ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        For index As Integer = 0 To TimeList.Items.Count - 1
            ' The duplicate check compares display strings; for example, Hour 9 with Minute "05"
            ' matches an existing 9:05 entry, and the add is refused with a message.
            If TimeList.Items(index).ToString = String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, Hour.Text, Minute.Text) Then
                MsgBox(String.Format(My.Resources.Res_ControlSetTime.Res_AddError, TimeList.Items(index).ToString))
                Exit Sub
            End If
        Next
        '
        Dim NewDate As New Date(1, 1, 1, CInt(Hour.Text), CInt(Minute.Text), 0)
        ' The new time is dated 1/1/1, so only hour and minute affect the order after the sort.
        Times.Add(NewDate) : Times.Sort()

        ' IndexOf after the sort gives the sorted position; with 8:00 and 10:00 present, 9:30 gets
        ' index 1 and its text is inserted there, which keeps both lists aligned.
        TimeList.Items.Insert(Times.IndexOf(NewDate), String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, Hour.Text, Minute.Text))
        '
        SelectList()
    End Sub
    Private Sub SelectList()
        ' IndexOf returns -1 when the combo time is not in the list, which clears the selection.
        Dim selected As Integer = TimeList.Items.IndexOf(String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, Hour.Text, Minute.Text))
        TimeList.SelectedIndex = selected
    End Sub
    ''' <summary>
    ''' 削除ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RemoveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove.Click
        If TimeList.SelectedIndex >= 0 Then
            ' Removes from Times by the list box index, which relies on both lists sharing one
            ' order.
            Times.RemoveAt(TimeList.SelectedIndex)
            TimeList.Items.RemoveAt(TimeList.SelectedIndex)
        End If
    End Sub
    ''' <summary>
    ''' 時刻リスト　選択インデックス変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeList.SelectedIndexChanged
        Dim ListBox As ListBox = CType(sender, ListBox)
        ' Copies the selected time back into the combos; when SelectList made the selection, these
        ' values already match the combos.
        If ListBox.SelectedIndex >= 0 Then
            Dim index As Integer = ListBox.SelectedIndex
            Hour.Text = CStr(Times.Item(index).Hour)
            Minute.Text = Times.Item(index).Minute.ToString("00")
        End If
    End Sub
    ''' <summary>
    ''' コンボボックス　選択インデックス変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Hour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hour.SelectedIndexChanged, Minute.SelectedIndexChanged
        '
        Dim comboBox As ComboBox = CType(sender, ComboBox)
        SelectList()
        '
        If CStr(comboBox.Tag) = "Minute" Then
            ' Only the Minute combo, recognised by its Tag, puts the chosen minute into the first
            ' context menu item's caption.
            Con.MenuItems.Item(0).Text = String.Format(My.Resources.Res_ControlSetTime.Res_TimeMinuteSet, comboBox.Text)
        End If
    End Sub
    ''' <summary>
    ''' コントロール無効時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimeList_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeList.EnabledChanged
        Dim listBox As ListBox = CType(sender, ListBox)
        If listBox.Enabled Then
            SelectList()
        Else
            ' Clears the selection while disabled; re-enabling selects the entry that matches the
            ' combos again.
            listBox.SelectedIndex = -1
        End If

    End Sub
    ''' <summary>
    ''' 毎正時設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HourTimes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourTimes.Click
        'clear
        Times.Clear()
        TimeList.Items.Clear()
        'add

        For index As Integer = 0 To 23

            ' Builds one entry per hour at the current minute; with Minute "15" the list becomes
            ' 0:15, 1:15 … 23:15.
            Dim NewDate As New Date(1, 1, 1, CInt(index), CInt(Minute.Text), 0)
            Times.Add(NewDate) : Times.Sort()

            ' Hours rise with the loop, so each insert lands at the end; this follows the same
            ' sort-and-IndexOf pattern as AddButton_Click.
            TimeList.Items.Insert(Times.IndexOf(NewDate), String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, CStr(index), Minute.Text))
        Next
        SelectList()

    End Sub
    ''' <summary>
    ''' 全て削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AllRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllRemove.Click
        Times.Clear()
        TimeList.Items.Clear()
    End Sub
    ''' <summary>
    ''' デバッグ用
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DebugSet()
        If Me.Enabled = False Then
            Exit Sub

        End If
        Times.Clear()
        TimeList.Items.Clear()
        Dim DebugTime As Date = New Date(1, 1, 1, 0, 0, 0)

        ' Steps through a day in 60-second steps from 0 to 86340, giving 1440 entries, one per
        ' minute, added in order so no sort is needed.
        For index As Integer = 0 To 86399 Step 60
            Dim date1 As Date = DebugTime.AddSeconds(CDbl(index))
            Times.Add(date1)
            TimeList.Items.Add(String.Format(My.Resources.Res_ControlSetTime.Res_TimeList, date1.Hour.ToString, date1.Minute.ToString("00")))
        Next
        ' Selects the entry that matches the current combo values.
        SelectList()
    End Sub
    ''' <summary>
    ''' リソース文字列初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitResources()
        'コントロールの初期化.
        Me.AddButton.Text = My.Resources.Res_ControlSetTime.Res_Add
        Me.Label1.Text = My.Resources.Res_ControlSetTime.Res_Hour
        Me.Label2.Text = My.Resources.Res_ControlSetTime.Res_Minute
        Me.Remove.Text = My.Resources.Res_ControlSetTime.Res_Remove
        Me.Label3.Text = My.Resources.Res_ControlSetTime.Res_AppointTime
        'コントロールの初期化（コンテキストメニュー）.
        Me.HourTimes.Text = My.Resources.Res_ControlSetTime.Res_HourTimes
        Me.AllRemove.Text = My.Resources.Res_ControlSetTime.Res_AllRemove
    End Sub
End Class
