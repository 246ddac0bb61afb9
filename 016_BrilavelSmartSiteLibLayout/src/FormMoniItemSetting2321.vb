' Lets the user choose which of up to two channels and which of nine fixed measurement items to
' monitor for a module, and returns the choice in the public CHEnabled and MeasItemEnabled arrays.
' The constructor copies the caller's arrays, stacks the enabled channels in GroupModule and lists
' the measurement items in GroupCH, placed to its right. Load sets the captions and applies the
' stored states. Save runs Check, which keeps the dialog open unless at least one channel and one
' measurement item are checked and then writes the states back, while Cancel leaves the copies as
' received.
Imports Brilavel.SmartSite.[Lib]

Friend Class FormMoniItemSetting2321
    Private MeasModule As MainObject.ClassMeasModule
    Private Module2321 As MainObject.Class2321
    Private CHItem() As CheckBox, MeasItem() As CheckBox
    ''' <summary>
    ''' Indexed by channel, so CH_Enabled may have at most two entries.
    ''' </summary>
    Private CHString() As String = {"CH1", "CH2"}
    ''' <summary>
    ''' MeasItem follows this order, and SetCheckBox and Check index MeasItem and MeasItemEnabled by
    ''' each other's bounds, so Meas_Enabled needs exactly one flag per caption, in this order.
    ''' </summary>
    Private MeasItemString() As String = {"Inst", "Mean", "Peak", "Bottom", "RMS", "p-p", "Ap", "CF", "Logic"}
    ''' <summary>
    ''' A code of 0 hides a channel, 1 shows it checked and any other value shows it unchecked.
    ''' </summary>
    Public CHEnabled() As Integer
    Public MeasItemEnabled() As Boolean
    '////////////////////////////////////////////////////////////////////////
    '  機能      : フォームロード時の処理
    '  返り値    : 
    '  機能説明  : 
    '  備考      :
    '////////////////////////////////////////////////////////////////////////
    Private Sub FormMoniItemSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '//2012.09.19

        LabelModule.Text = MeasModule.ModuleComment

        GroupCH.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MeasItem
        ' GroupModule holds the channel checkboxes and GroupCH the measurement items, so the
        ' captions look swapped against the control names.
        GroupModule.Text = "CH"

        'チェックボックスの表示を設定する
        SetCheckBox()

    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : コンストラクタ
    '  返り値    : 
    '  機能設定  : 
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Public Sub New(ByVal M_Module As MainObject.ClassMeasModule, ByVal CH_Enabled() As Integer, ByVal Meas_Enabled() As Boolean)

        ' Counts enabled channels only, so a disabled channel leaves no gap.
        Dim cy As Integer = 0

        ' デザイナーで必要な呼び出しです。
        Call ModuleFormTool.AutoScaleModeSetting(Me)

        InitializeComponent()

        ' デフォルトフォントの設定を行います
        Call ModuleFormTool.DefaultFontSetting(Me)
        ' リソースの初期化を行います
        Call InitResources()

        '初期化処理
        MeasModule = M_Module
        ' MeasItem is sized from the fixed captions but MeasItemEnabled from the caller's array;
        ' copying into new arrays leaves the caller's arrays unchanged.
        ReDim MeasItem(MeasItemString.GetUpperBound(0)), CHItem(CH_Enabled.GetUpperBound(0))
        ReDim MeasItemEnabled(Meas_Enabled.GetUpperBound(0)), CHEnabled(CH_Enabled.GetUpperBound(0))

        For i As Integer = 0 To CHEnabled.GetUpperBound(0)
            CHEnabled(i) = CH_Enabled(i)
        Next
        For i As Integer = 0 To MeasItemEnabled.GetUpperBound(0)
            MeasItemEnabled(i) = Meas_Enabled(i)
        Next

        '2012.10.25
        For i As Integer = 0 To CHItem.GetUpperBound(0)
            Call ModuleBaseMonitor.CreateControlData(0, 0, 20, 0, CHItem(i), GroupModule, CHString(i))
            ' A disabled channel is still created so CHItem stays aligned with CHEnabled, but it
            ' is given no Location here and SetCheckBox hides it. Example: codes {0, 1} put CH2 on
            ' the first row at y = 30.
            If CHEnabled(i) <> 0 Then
                CHItem(i).Location = New Point(20, 30 + 30 * (cy))
                CHItem(i).AutoSize = True
                cy += 1
            End If
        Next

        ' GroupCH goes 10 pixels past GroupModule's right edge, at the same top, using
        ' GroupModule's width at this point.
        GroupCH.Location = New Point(GroupModule.Location.X + GroupModule.Width + 10, GroupModule.Location.Y)

        For i As Integer = 0 To MeasItemString.GetUpperBound(0)
            ' Every measurement item is created and none is hidden later, so MeasItem(i) always
            ' pairs with MeasItemEnabled(i).
            Call ModuleBaseMonitor.CreateControlData(0, 0, 20, 30 + 30 * (i), MeasItem(i), GroupCH, MeasItemString(i))
            MeasItem(i).AutoSize = True
        Next

    End Sub
    '////////////////////////////////////////////////////////////////////////
    '  機能      : チェックボックスの表示を設定する
    '  返り値    : 
    '  機能設定  : 
    '  備考      : 
    '////////////////////////////////////////////////////////////////////////
    Private Sub SetCheckBox()
        For i As Integer = 0 To CHItem.GetUpperBound(0)
            If (CHEnabled(i) = 0) Then
                CHItem(i).Visible = False
            ElseIf (CHEnabled(i) = 1) Then
                CHItem(i).Checked = True
            Else
                CHItem(i).Checked = False
            End If
        Next

        For i As Integer = 0 To MeasItem.GetUpperBound(0)
            ' Measurement flags are booleans with no hidden state, so each box is simply checked
            ' or cleared.
            MeasItem(i).Checked = MeasItemEnabled(i)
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
        If (Me.DialogResult = Windows.Forms.DialogResult.OK) Then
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
        Dim CHCheck As Integer = 0
        Dim MeasCheck As Integer = 0

        'とりあえずOKで初期化しておく
        DialogResult = Windows.Forms.DialogResult.OK

        '/////////////////////////////////////////////////////////////////////////////////
        '2012.11.12

        'チェックボックスの数のカウント
        For i As Integer = 0 To CHEnabled.GetUpperBound(0)
            ' Hidden channels are counted as well as visible ones.
            If CHItem(i).Checked = True Then
                CHCheck += 1
            End If
        Next

        For i As Integer = 0 To MeasItemEnabled.GetUpperBound(0)
            If MeasItem(i).Checked = True Then
                MeasCheck += 1
            End If
        Next

        'チェックボックスの数のカウント（表示)
        If CHCheck = 0 Or MeasCheck = 0 Then
            ' Setting None keeps the dialog open, so Save_Click skips Close and neither public
            ' array is changed.
            MsgBox(My.Resources.FormMoniItemSetting2321_Res.Res_CountCheck, MsgBoxStyle.Exclamation, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_SmartSiteUtility)
            DialogResult = Windows.Forms.DialogResult.None
        Else
            'エラーがなかった時に実行
            For i As Integer = 0 To CHEnabled.GetUpperBound(0)
                ' Visible channels are written as 1 or 2, and a hidden channel keeps its 0
                ' through a save.
                If CHEnabled(i) = 0 Then
                ElseIf CHItem(i).Checked = True Then
                    CHEnabled(i) = 1
                Else
                    CHEnabled(i) = 2
                End If
            Next

            For i As Integer = 0 To MeasItemEnabled.GetUpperBound(0)
                ' Each flag takes its checkbox state directly, index for index.
                MeasItemEnabled(i) = MeasItem(i).Checked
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
        ' Runs in the constructor after InitializeComponent; the group captions are set later, in
        ' Load.
        Save.Text = My.Resources.FormMoniItemSetting2321_Res.Res_Save
        Cancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Label1.Text = My.Resources.FormMoniItemSetting2321_Res.Res_SelectMsg
        Me.Text = My.Resources.FormMoniItemSetting2321_Res.Res_Title
    End Sub

End Class
