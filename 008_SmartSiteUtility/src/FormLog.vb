' Lets the user pick a date range and a set of operation kinds, then shows the matching log
' entries in a FormLogDetail dialog. The constructor fills ListView1 with one checked item per
' entry of ModuleLogEx.StrKindItem and sets default dates. ButtonOK_Click turns the radio choice
' and the date pickers into a start and an end time. LogDataList fetches entries from
' ClassLogEx.GetLogData and keeps only those whose kind is checked. It finds the item for each
' entry by using the entry's Kind as the index into ListView1.Items.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class FormLog

    '********************************************************************************************************************************
    '処理名称：コンストラクタ
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：クラスのインスタンスを初期化します。
    '備考    ：
    '********************************************************************************************************************************
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Call AutoScaleModeSetting(Me)

        InitializeComponent()
        Call DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call InitResources()

        ' リストビューを操作・動作名称で埋める
        ListView1.Items.Clear()
        ' Items are added in array order, so the item at index i stands for the kind at index i of
        ' StrKindItem; LogDataList depends on that order when it indexes items by Kind.
        For i As Integer = 0 To ModuleLogEx.StrKindItem.GetUpperBound(0)
            ListView1.Items.Add(ModuleLogEx.StrKindItem(i)).Checked = True
        Next

        ' Sets the base date to midnight one month before today, so 15 March gives 15 February
        ' 00:00, and sets the end date to the current time passed through ToYMDHMS.
        DateBase.Value = Now.Date.AddMonths(-1)
        DateEnd.Value = ToYMDHMS(Now)

        ' Makes the from-to range the default mode, the only mode that uses both date pickers.
        RadioFromTo.Checked = True

    End Sub


    '********************************************************************************************************************************
    '処理名称：[ Radio_CheckedChanged ] CheckedChanged イベントハンドラー
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：ラジオボタンの値が変更された際の処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs) Handles RadioFromTo.CheckedChanged, RadioAfter.CheckedChanged, RadioBefore.CheckedChanged
        ' All three radio buttons share this handler; only the from-to mode reads DateEnd, while
        ' the before and after modes use DateBase alone.
        DateEnd.Enabled = RadioFromTo.Checked
    End Sub

    '********************************************************************************************************************************
    '処理名称：[ Cancel_Button ] Click イベントハンドラー
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：閉じるボタンをクリックした際の処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    '********************************************************************************************************************************
    '処理名称：[ OK_Button ] Click イベントハンドラー
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：OKボタンをクリックした際の処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' An end left at its extreme value leaves that side open: the before mode keeps MinValue
        ' as its start and the after mode keeps MaxValue as its end.
        Dim StartDate As DateTime = DateTime.MinValue            '開始日時
        Dim EndDate As DateTime = DateTime.MaxValue              '終了日時

        If RadioBefore.Checked Then                             '以前
            EndDate = ToYMDHMS(DateBase.Value)
        ElseIf RadioAfter.Checked Then                          '以降
            StartDate = ToYMDHMS(DateBase.Value)
        Else                                                    'から
            StartDate = ToYMDHMS(DateBase.Value)
            EndDate = ToYMDHMS(DateEnd.Value)
            ' A reversed range is swapped rather than rejected, so base 10th and end 5th search
            ' from the 5th to the 10th.
            If StartDate > EndDate Then
                Dim TmpDate As DateTime                         '一時保存
                TmpDate = StartDate
                StartDate = EndDate
                EndDate = TmpDate
            End If
        End If

        ' 表示・画面の生成
        Dim fld As New FormLogDetail(LogDataList(StartDate, EndDate))
        ' Shown modally, so this form stays blocked until the detail dialog closes.
        fld.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is released
        ' here.
        fld.Dispose()
    End Sub

    '********************************************************************************************************************************
    '処理名称：LogDataList
    '引数    ：
    '戻り値  ：ログデータリスト
    '機能説明：[ OK_Button ] 表示条件に沿ったログデータリストを返します。
    '備考    ：
    '********************************************************************************************************************************
    Private Function LogDataList(StartDate As DateTime, EndDate As DateTime) As List(Of ClassLogData)
        Dim ResultList As New List(Of ClassLogData)                         '取得データリスト

        Dim GetList As List(Of ClassLogData)                                '取得データリスト
        GetList = ClassLogEx.GetLogData(StartDate, EndDate)                                 'ログデータ取得

        For Each it As ClassLogData In GetList
            ' The entry's Kind is used directly as the item index; an unchecked kind drops the
            ' entry, and the order of the remaining entries is kept.
            If Not ListView1.Items(it.Kind).Checked Then                    '操作・動作種別で除外
                Continue For
            End If

            ResultList.Add(it)
        Next it

        Return ResultList
    End Function

    '********************************************************************************************************************************
    '処理名称：[ ButtonCheck ] Click イベントハンドラー
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：チェックボタンをクリックした際の処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub ButtonCheck_Click(sender As Object, e As EventArgs) Handles ButtonCheck.Click
        ' Checks every kind so that no entry is filtered out.
        ListViewChecked(True)
    End Sub

    '********************************************************************************************************************************
    '処理名称：[ ButtonClear ] Click イベントハンドラー
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：クリアボタンをクリックした際の処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        ' Unchecks every kind; if OK is pressed with nothing checked, LogDataList returns an empty
        ' list.
        ListViewChecked(False)
    End Sub

    '********************************************************************************************************************************
    '処理名称：ListViewChecked
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：表示条件[ 操作/動作種別 ]  処理を行います。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub ListViewChecked(b As Boolean)
        ' Shared by both buttons; b sets the checked state of every item.
        For Each lvi As ListViewItem In ListView1.Items
            lvi.Checked = b
        Next lvi
    End Sub

    '********************************************************************************************************************************
    '処理名称：リソース読込
    '引数    ：なし
    '戻り値  ：なし
    '機能説明：表示するリソースを読み込みます。
    '備考    ：
    '********************************************************************************************************************************
    Private Sub InitResources()

    End Sub

    ''' <summary>
    ''' The Load handler has no body; all setup happens in the constructor.
    ''' </summary>
    Private Sub FormLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
