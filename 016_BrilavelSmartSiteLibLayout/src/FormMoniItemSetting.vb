' Shows one checkbox per item string so the user can choose which items to monitor, and returns
' the choice in the public MonitorEnabled array. The constructor copies the caller's codes,
' creates the checkboxes in GroupModule and lays the visible ones out in columns of LENGTH rows;
' Load then applies the codes. Save runs Check, which rejects an empty selection and otherwise
' rewrites the codes, while Cancel leaves them as copied.
Imports Brilavel.SmartSite.[Lib]

Public Class FormMoniItemSetting

    Private Items() As String
    Private CHItem() As CheckBox
    ''' <summary>
    ''' Rows per column; the constructor replaces it with aLENGTH, which must be at least 1 since it
    ''' is used as a divisor.
    ''' </summary>
    Private LENGTH As Integer = 10
    '////////////////////////////////////////////////////////////////////////
    '  機能      : フォームロード時の処理
    '  返り値    : 
    '  機能説明  : 
    '  備考      :
    '////////////////////////////////////////////////////////////////////////
    Private Sub FormMoniItemSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'チェックボックスの表示を設定する
        SetCheckBox()
    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : コンストラクタ
    '  返り値    : 
    '  機能設定  : 
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Public Sub New(ByVal title As String, ByVal CHEnabled() As Integer, ByVal ItemString As String(), Optional ByVal aLENGTH As Integer = 10)
        ' デザイナーで必要な呼び出しです。
        Call ModuleFormTool.AutoScaleModeSetting(Me)

        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call ModuleFormTool.DefaultFontSetting(Me)
        Call InitResources()

        '//2012.09.19
        GroupModule.Text = title

        Items = ItemString
        LENGTH = aLENGTH

        ' MxLen(k + 1) will hold the widest checkbox of column k, and MxLen(0) stays 0; for 25
        ' items and LENGTH 10 the slots are 0 to 2.
        Dim MxLen(Items.GetUpperBound(0) \ LENGTH) As Integer
        Dim CHID As Integer = 0
        Dim VisibleCount As Integer = 0
        ' MonitorEnabled is a new array filled by copying, so the caller's array is untouched;
        ' later loops index each of these arrays by the other's bounds, so CHEnabled and
        ' ItemString must be the same length.
        ReDim MonitorEnabled(CHEnabled.GetUpperBound(0))
        ReDim CHItem(Items.GetUpperBound(0))

        For i As Integer = 0 To MonitorEnabled.GetUpperBound(0)
            MonitorEnabled(i) = CHEnabled(i)
        Next

        For i As Integer = 0 To CHItem.GetUpperBound(0)
            ' Columns here are counted over visible items only, as in the placement below.
            CHID = VisibleCount \ LENGTH
            Call ModuleBaseMonitor.CreateControlData(0, 0, 0, 0, CHItem(i), GroupModule, Items(i))
            CHItem(i).AutoSize = True

            ' Only visible items widen a column, and the bound test skips the last possible
            ' column, whose width no later column needs as an offset.
            If MonitorEnabled(i) <> 0 AndAlso MxLen.GetUpperBound(0) > CHID AndAlso MxLen(CHID + 1) < CHItem(i).Width Then
                MxLen(CHID + 1) = CHItem(i).Width
            End If
            If MonitorEnabled(i) <> 0 Then VisibleCount += 1
        Next

        Dim ID As Integer = 0
        CHID = 0

        For i As Integer = 0 To CHItem.GetUpperBound(0)
            If MonitorEnabled(i) <> 0 Then
                If ID Mod (LENGTH) = 0 Then
                    CHID = ID \ LENGTH
                    If CHID > 0 Then
                        ' At each new column the slot becomes a running sum, so MxLen(CHID) is the
                        ' total width of all earlier columns.
                        MxLen(CHID) = MxLen(CHID - 1) + MxLen(CHID)
                    End If
                End If
                ' Example: with 25 visible items and column widths 80 and 90, item 10 goes to x =
                ' 20 + 80 + 10 = 110 and item 20 to x = 20 + 170 + 20 = 210, while item 23 is on
                ' row 3 at y = 120.
                CHItem(i).Location = New Point(20 + MxLen(CHID) + 10 * (ID \ LENGTH), 30 + 30 * (ID Mod (LENGTH)))
                ID += 1
            End If
        Next
    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : チェックボックスの表示を設定する
    '  返り値    : 
    '  機能設定  : 
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub SetCheckBox()

        '// 生成
        For i As Integer = 0 To Items.GetUpperBound(0)
            ' A code of 0 hides the box, 1 checks it and any other value unchecks it.
            If MonitorEnabled(i) = 0 Then
                CHItem(i).Visible = False
            ElseIf MonitorEnabled(i) = 1 Then
                CHItem(i).Checked = True
            Else
                CHItem(i).Checked = False
            End If
        Next
    End Sub

    '////////////////////////////////////////////////////////////////////////
    '  機能      : キャンセルボタンクリック時の処理
    '  返り値    : 
    '  機能設定  : チェック内容を破棄してダイアログを閉じる
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        'チェック内容を破棄してダイアログを閉じる
        DialogResult = Windows.Forms.DialogResult.Cancel

        '画面を閉じる
        Close()
    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : 保存ボタンクリック時の処理
    '  返り値    : 
    '  機能設定  : 入力チェックを行い、チェックOKならダイアログを閉じる
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        'チェック
        Call Check()

        'チェックOKなら
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            '画面を閉じる
            Close()
        End If
    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : チェック処理（private）
    '  返り値    : 
    '  機能設定  : 入力チェックを行う
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub Check()
        Dim CheckCounter As Integer = 0

        'とりあえずOKで初期化しておく
        DialogResult = Windows.Forms.DialogResult.OK

        For i As Integer = 0 To MonitorEnabled.GetUpperBound(0)
            ' The count runs over every index, hidden items included.
            If CHItem(i).Checked = True Then CheckCounter += 1
        Next

        If CheckCounter <= 0 Then
            '選択された項目が1つ以上なければNG
            MsgBox(My.Resources.FormMoniItemSetting_Res.Res_CountCheck, MsgBoxStyle.Exclamation, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_SmartSiteUtility)
            ' None keeps the dialog open, so Save_Click skips Close and MonitorEnabled is left
            ' unchanged.
            DialogResult = Windows.Forms.DialogResult.None
        Else
            For i As Integer = 0 To MonitorEnabled.GetUpperBound(0)
                ' Hidden items keep 0, and each visible item becomes 1 if checked or 2 if not.
                If MonitorEnabled(i) <> 0 Then
                    If CHItem(i).Checked = True Then
                        MonitorEnabled(i) = 1
                    Else
                        MonitorEnabled(i) = 2
                    End If
                End If
            Next
        End If
    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : リソースの初期化
    '  返り値    : 
    '  機能設定  : 
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub InitResources()
        ' Runs in the constructor after InitializeComponent, when these controls exist.
        Label1.Text = My.Resources.FormMoniItemSetting_Res.Res_SelectMsg
        Cancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Save.Text = My.Resources.FormMoniItemSetting_Res.Res_Save
        Me.Text = My.Resources.FormMoniItemSetting_Res.Res_Title
    End Sub

    Public MonitorEnabled() As Integer
End Class
