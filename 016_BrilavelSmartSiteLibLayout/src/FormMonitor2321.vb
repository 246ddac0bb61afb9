' Shows a monitoring grid for a two-channel unit. Each enabled channel gets one column of value
' monitors, one row per enabled measurement item, and can also get a logic monitor and a
' trigger-out reset button. The constructor runs Init when ItemSetting is false and then runs
' DrawMonitor. DrawMonitor checks the channels, disposes the previous controls, sizes the Moni and
' MoniPoint arrays, creates the monitors, and lays out the form through MoniSizeChange and
' FormSizeChange. Item_Click edits the shared CHEnabled and Enabled_MeasItem flags and redraws.
' RefreshMeasValue updates the values, reports alarms, shows or hides the trigger buttons, and
' re-lays out the form when trigger visibility changes.
Imports System.Drawing
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Partial Public Class FormMonitor2321
    Inherits FormBaseMonitor
    ''' <summary>
    ''' Set only while Item_Click shows the dialog, and disposed right after it closes.
    ''' </summary>
    Private ItemSettingForm2321 As FormMoniItemSetting2332
    ''' <summary>
    ''' One label per channel index 0 and 1, passed to the setting dialog as the channel column.
    ''' </summary>
    Private CHString() As String = {My.Resources.FormMonitor2321_Res.Res_CH1, My.Resources.FormMonitor2321_Res.Res_CH2}     ' CH欄に表示する文字列
    ''' <summary>
    ''' Rebuilt on each Item_Click with nine entries, one per Enabled_MeasItem slot.
    ''' </summary>
    Private MeasItemString() As String ' 測定項目欄に表示する文字列
    Private Module2321 As Class2321         ' ユニットへのポインタ
    ''' <summary>
    ''' One entry per value monitor, indexed by creation order; SetSize sizes it to enabled channels
    ''' times enabled value items.
    ''' </summary>
    Private Moni() As MonitorList           ' モニタリスト
    ''' <summary>
    ''' MoniPoint(column, row) gives the Moni index for a grid cell, and -1 marks an empty cell; the
    ''' column is the position among enabled channels, not the channel number.
    ''' </summary>
    Private MoniPoint(,) As Integer         ' モニタ番号
    ''' <summary>
    ''' Slots 0 to 7 are value items and slot LOGIC_INDEX (8) switches the logic monitors on or off.
    ''' </summary>
    Private Enabled_MeasItem() As Boolean   ' 測定項目のﾁｪｯｸﾎﾞｯｸｽ保存配列
    Private Const CH_MAX_INDEX As Integer = 1     ' 配列のCH上限
    Private Const MEAS_MAX_INDEX As Integer = 8   ' 配列の測定値上限
    ''' <summary>
    ''' Being the last slot, it is excluded from the value-item count in SetSize, so logic never
    ''' takes a grid cell.
    ''' </summary>
    Private Const LOGIC_INDEX As Integer = 8 ' ﾛｼﾞｯｸﾓﾆﾀ 指標
    ''' <summary>
    ''' Floor used by LabelSize when widening a column's comment label.
    ''' </summary>
    Private Const LOGIC_LABELWIDTH As Integer = 58      ' ロジックのラベル長
    ''' <summary>
    ''' Indexed by channel number, and Nothing when that channel has no logic monitor.
    ''' </summary>
    Private LogicItem(CH_MAX_INDEX) As ControlMonitor2321Logic     ' ロジック
    ''' <summary>
    ''' Tag holds the channel index so TriggerOut knows which channel to clear.
    ''' </summary>
    Private TriggerOutButton(CH_MAX_INDEX) As Button       ' トリガーアウト発生中であることを示すボタン
    Private Item_one As Boolean = False ' モニタ項目が１つしか選択されていない
    ''' <summary>
    ''' Visibility state of the trigger buttons at the last refresh, compared to detect a change.
    ''' </summary>
    Private Trigger As Boolean          ' トリガーアウトが発生しているか
    '項目イベント用ﾎﾞﾀﾝ セットアップ  OKの場合、その値保存 描画  キャンセルの場合、描画復帰

    Public Sub New(ByVal LayoutManager As ClassLayoutManager, ByVal Meas As Class2321,
                   ByVal LayoutData As MonitorSave)
        MyBase.New(LayoutManager, Meas, LayoutData)
        ' Scaling mode is applied before the designer controls are created, and the default font
        ' after them.
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        Module2321 = Meas
        Size_Max.Enabled = False
        Size_Mdl.Enabled = False
        ' One hidden button per channel; RefreshMeasValue makes a button visible while the unit
        ' reports a trigger out on that channel.
        For i As Integer = 0 To 1
            TriggerOutButton(i) = New Button
            With TriggerOutButton(i)
                Me.TriggerOutButton(i).Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold)
                .AutoSize = True
                .Text = My.Resources.FormMonitor2321_Res.Res_TrigOutReset
                .Tag = i
                .Visible = False
                AddHandler .Click, AddressOf Me.TriggerOut
                Call Me.Controls.Add(Me.TriggerOutButton(i))
            End With
        Next
        ' Defaults are filled only when ItemSetting is false; otherwise the flags already held are
        ' kept.
        If Not Me.ItemSetting Then
            Me.Init()
        End If
        ' May close the monitor instead of drawing if no channel is usable.
        Call Me.DrawMonitor()
    End Sub

    ''' <summary>
    ''' Copies each flag into a new array of the same length, so Enabled_MeasItem does not share the
    ''' caller's array.
    ''' </summary>
    Protected Overrides Sub SetEnabled(ByVal Item() As Boolean)
        MyBase.SetEnabled(Item)

        ' 測定項目設定
        ReDim Me.Enabled_MeasItem(Item.GetUpperBound(0))
        For i As Integer = 0 To Me.Enabled_MeasItem.GetUpperBound(0)
            Me.Enabled_MeasItem(i) = Item(i)
        Next
    End Sub

    ''' <summary>
    ''' The base result is discarded, and a fresh copy of the item flags is returned so callers
    ''' cannot change the form's array.
    ''' </summary>
    Protected Overrides Function Set_Monitor() As Boolean()
        MyBase.Set_Monitor()

        ' 測定項目配列設定
        Dim Enabled_MoniItem(Me.Enabled_MeasItem.GetUpperBound(0)) As Boolean
        For i As Integer = 0 To Me.Enabled_MeasItem.GetUpperBound(0)
            Enabled_MoniItem(i) = Me.Enabled_MeasItem(i)
        Next
        Return Enabled_MoniItem
    End Function
    Protected Overrides Sub Init()
        MyBase.Init()
        ' Nine item flags (0 to 8) and two channel flags are created.
        ReDim Me.Enabled_MeasItem(LOGIC_INDEX) ' 測定項目
        ReDim Me.CHEnabled(CH_MAX_INDEX) ' CH選択
        '初期化時チャンネル、測定項目に点灯 点滅設定
        For i As Integer = 0 To Enabled_MeasItem.GetUpperBound(0)
            ' With the option active, items 5 to 7 start off; Item_Click labels these slots "-"
            ' under the same option.
            If Module9768Option.IsOptionDravoNorEnabled() AndAlso (i >= 5 And i <= 7) Then
                'オプション仕様での初期設定
                Enabled_MeasItem(i) = False
            Else
                Enabled_MeasItem(i) = True
            End If
        Next
    End Sub

    Protected Overrides Sub DrawMonitor()
        ' CheckCH warns and closes the monitor when no channel is usable, so nothing is built.
        If Not Me.CheckCH() Then Exit Sub
        Me.SuspendLayout()

        ' 前回のコントロールは削除しないとエラー
        If Me.Moni IsNot Nothing Then
            For i As Integer = 0 To Me.Moni.GetUpperBound(0)
                If Me.Controls.Contains(Me.Moni(i).Monitor) Then Me.Controls.Remove(Me.Moni(i).Monitor)
                Me.Moni(i).Monitor.Dispose()
            Next
        End If

        ' Setting entries to Nothing lets the later null checks tell which channels have a logic
        ' monitor.
        For i As Integer = 0 To Me.LogicItem.GetUpperBound(0) 'ﾛｼﾞｯｸ前回分の削除
            If Me.LogicItem(i) IsNot Nothing Then
                If Me.Controls.Contains(Me.LogicItem(i)) Then Me.Controls.Remove(Me.LogicItem(i))
                Me.LogicItem(i).Dispose()
                Me.LogicItem(i) = Nothing
            End If
        Next
        ' The order matters: the arrays are sized, then cleared to -1, then filled with new
        ' controls, and only then coloured, width-matched and positioned.
        Me.SetSize()
        Me.InitMoniPoint()
        Me.SetMoniPoint()
        Me.ChangeBackColor()
        Me.LabelSize()
        Me.MoniSizeChange()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Forces each channel flag to follow the unit: a channel the unit does not use becomes 0, and
    ''' a used channel becomes 1 even if it was 0. For example, with both channels used and flags
    ''' {0,0}, the flags become {1,1} and Count is 2.
    ''' </summary>
    Private Function CheckCH() As Boolean
        Dim Count As Integer = 0
        Dim rtnValue As Boolean = True

        'CHチェック
        For i As Integer = 0 To Me.CHEnabled.GetUpperBound(0)
            ' ﾓｼﾞｭｰﾙCH未使用なら設定OFFへ
            If Not Module2321.GetMainMember(i).Enabled Then
                CHEnabled(i) = 0
            ElseIf Me.CHEnabled(i) = 0 Then
                ' ﾓｼﾞｭｰﾙCH使用で設定OFFならON
                Me.CHEnabled(i) = 1
                Count += 1
            ElseIf Me.CHEnabled(i) = 1 Then
                Count += 1
            End If
        Next i

        ' 使っていないならモニタを開いていてもメッセージを表示し閉じる
        If Count < 1 Then
            Call ModuleApp.WarningMessage(My.Resources.FormMonitor2321_Res.Res_CHWarning)
            rtnValue = False
            Me.MeasModule.CloseMonitor()
        End If

        Return rtnValue
    End Function

    ''' <summary>
    ''' Makes every monitor in a column share the same comment and unit widths so the column lines
    ''' up. For example, minimum comment widths of 40 then 30 give 40 after the first row; the
    ''' second row then raises it to 58, because the first test fails and 58 exceeds 40.
    ''' </summary>
    Private Sub LabelSize()
        Dim LabelWidth(MoniPoint.GetUpperBound(0)) As Integer ' コメントラベルの幅
        Dim UnitWidth(MoniPoint.GetUpperBound(0)) As Integer ' 単位ラベルの幅
        For i As Integer = 0 To Me.MoniPoint.GetUpperBound(0)
            For n As Integer = 0 To Me.MoniPoint.GetUpperBound(1)
                If Me.MoniPoint(i, n) >= 0 Then
                    With Me.Moni(Me.MoniPoint(i, n)).Monitor
                        '　必要な幅を求める
                        If LabelWidth(i) < .ExrMinCommentWidth Then
                            LabelWidth(i) = .ExrMinCommentWidth
                        ElseIf LOGIC_LABELWIDTH > LabelWidth(i) Then
                            LabelWidth(i) = LOGIC_LABELWIDTH
                        End If
                        If UnitWidth(i) < .UnitWidth Then UnitWidth(i) = .UnitWidth
                    End With
                End If
            Next
        Next

        For i As Integer = 0 To Me.MoniPoint.GetUpperBound(0)
            For n As Integer = 0 To Me.MoniPoint.GetUpperBound(1)
                If Me.MoniPoint(i, n) >= 0 Then
                    With Me.Moni(Me.MoniPoint(i, n)).Monitor
                        '　必要な幅を設定する
                        .SetCommentMaxWidth = LabelWidth(i)
                        .SetUnitMaxWidth = UnitWidth(i)
                    End With
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills the grid column by column for enabled channels, assigning rows in item order and
    ''' skipping the logic slot. MoniCount runs across channels. With both channels, items 0 and 2
    ''' and logic enabled, MoniPoint becomes {{0,1},{2,3}}, and logic monitors are created for
    ''' channels 0 and 1.
    ''' </summary>
    Private Sub SetMoniPoint()
        Dim MoniCount As Integer = 0
        Dim CHCount As Integer = 0   ' 選択されたCH数
        ' モニタIndex
        For i As Integer = 0 To Me.CHEnabled.GetUpperBound(0)
            Dim MeasItemRow As Integer = 0
            If Me.CHEnabled(i) = 1 Then
                ' 測定項目Index
                For n As Integer = 0 To Me.Enabled_MeasItem.GetUpperBound(0)
                    If Me.Enabled_MeasItem(n) Then
                        '※現在の並びに依存する部分
                        If n = LOGIC_INDEX Then
                            Call SetLogicMonitor(i) ' CHの指標とする
                        Else
                            ' The member index comes from the channel's index table at item n,
                            ' while the grid point uses the column and row.
                            Call Me.SetMonitor(MoniCount, Class2321.GetMemberIndexArray(i)(n), New Point(CHCount, MeasItemRow))
                            ' モニタ番号セット
                            Me.MoniPoint(CHCount, MeasItemRow) = MoniCount
                            'ロジック考慮
                            MeasItemRow += 1
                            MoniCount += 1
                        End If
                    End If
                Next n
                CHCount += 1
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Creates the monitor for one member and records its grid point. Label mouse events go to the
    ''' base form handlers, and WidthChanged re-runs the layout whenever a monitor's width changes.
    ''' </summary>
    Private Sub SetMonitor(ByVal Index As Integer, ByVal MemberIndex As Integer, ByVal Point As Point)

        Me.Moni(Index) = New MonitorList
        With Me.Moni(Index)
            .MemberIndex = MemberIndex ' メンバIndex
            .Monitor = New ControlMonitor(MeasModule.MeasMember(MemberIndex)) ' 新規モニタ
            .Point = Point ' 座標
            Me.Controls.Add(.Monitor)
            AddHandler .Monitor.LabelMouseDown, AddressOf MyBase.Form_MouseDown         ' MouseDown 追加
            AddHandler .Monitor.LabelMouseMove, AddressOf MyBase.Form_MouseMove         ' MouseMove 追加
            AddHandler .Monitor.LabelMouseUp, AddressOf MyBase.Form_MouseUp             ' MouseUp 追加
            AddHandler .Monitor.WidthChanged, AddressOf Me.MoniSizeChange
        End With
    End Sub

    ''' <summary>
    ''' Builds the logic control from the four members listed for this channel and stores it by
    ''' channel number, not by column.
    ''' </summary>
    Private Sub SetLogicMonitor(ByVal CHIndex As Integer)
        'ロジックコントロール追加
        Dim Member(3) As ClassMeasMember
        For n As Integer = 0 To Member.GetUpperBound(0)
            Member(n) = MeasModule.MeasMember(Class2321.GetMemberIndexArrayLogic(CHIndex)(n))
            LogicItem(CHIndex) = New ControlMonitor2321Logic(Member, CHIndex)
        Next n
        With LogicItem(CHIndex)
            Me.Controls.Add(Me.LogicItem(CHIndex))
            AddHandler .LabelMouseDown, AddressOf MyBase.Form_MouseDown         ' MouseDown 追加
            AddHandler .LabelMouseMove, AddressOf MyBase.Form_MouseMove         ' MouseMove 追加
            AddHandler .LabelMouseUp, AddressOf MyBase.Form_MouseUp             ' MouseUp 追加
        End With
    End Sub

    ''' <summary>
    ''' Every cell starts at -1 so that the layout and width loops skip unfilled cells.
    ''' </summary>
    Private Sub InitMoniPoint()
        For i As Integer = 0 To Me.MoniPoint.GetUpperBound(0)
            For n As Integer = 0 To Me.MoniPoint.GetUpperBound(1)
                Me.MoniPoint(i, n) = -1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counts the enabled channels and the enabled value items, excluding the logic slot. Two
    ''' channels and three items give Moni(0..5) and a 2×3 MoniPoint. With logic only, ItemCount is
    ''' 0 and both arrays get an empty item dimension, a case FormSizeChange handles through
    ''' Moni.Length.
    ''' </summary>
    Private Sub SetSize()
        ''項目設定によるモニタ配置数計算
        'CH/測定項目の設定数カウント
        Dim CH As Integer = 0 ' 選択されたCH数
        Dim ItemCount As Integer = 0 ' 選択された測定項目数
        For i As Integer = 0 To Me.CHEnabled.GetUpperBound(0)
            If Me.CHEnabled(i) = 1 Then
                CH += 1
            End If
        Next i
        For n As Integer = 0 To Me.Enabled_MeasItem.GetUpperBound(0) - 1
            If Me.Enabled_MeasItem(n) Then
                ItemCount += 1
            End If
        Next n
        ReDim Me.Moni(CH * ItemCount - 1)
        Me.MoniPoint = New Integer(CH - 1, ItemCount - 1) {} ' 全ての格子にCountをセット
    End Sub

    ''' <summary>
    ''' Returns True if any displayed member, or any member behind a shown logic monitor, is in
    ''' alarm.
    ''' </summary>
    Protected Overrides Function RefreshMeasValue() As Boolean
        Dim Alarm As Boolean = False

        'モニタ値の更新からアラームセット
        For Each Mon As MonitorList In Me.Moni

            ' 測定値の各項目設定と表示
            Mon.Monitor.RefreshMeasValue(Me.ForeColors)

            ' アラームセット【L】
            If MeasModule.MeasMember(Mon.MemberIndex).IsAlarm Then Alarm = True

        Next

        ' ロジックモニター更新
        If Enabled_MeasItem(LOGIC_INDEX) Then
            For i As Integer = 0 To Me.LogicItem.GetUpperBound(0)
                If Me.LogicItem(i) IsNot Nothing Then
                    Me.LogicItem(i).RefreshMeasValue(Me.ForeColors)

                    ' モニタリングでのアラームリセットをのぞいてログ開始直後に点滅しないようにするためここで検査する
                    ' アラームセット【L】
                    Dim m() As Integer = Class2321.GetMemberIndexArrayLogic(i)
                    ' Each logic monitor checks its four members directly, so its alarms count
                    ' too.
                    For n As Integer = 0 To m.Length - 1
                        If MeasModule.MeasMember(m(n)).IsAlarm Then Alarm = True
                    Next

                End If
            Next
        End If

        ' トリガーアウト発生チェック
        Dim CurrentTrigger As Boolean = Me.Trigger  ' 更新前のトリガーアウト発生状態を保持
        ' Trigger is rebuilt from scratch so that it reflects only the channels showing a button
        ' now.
        Me.Trigger = False                          ' 発生していない状態にする
        For i As Integer = 0 To CH_MAX_INDEX
            If Me.CHEnabled(i) = 1 Then
                ' トリガーアウト発生状態をセット
                TriggerOutButton(i).Visible = Module2321.IsTriggerOut(i)
            Else
                TriggerOutButton(i).Visible = False
            End If
            If TriggerOutButton(i).Visible Then
                ' トリガーアウト発生中
                Me.Trigger = True
            End If
        Next

        ' 発生状態が変わったらサイズ変更を行う
        If CurrentTrigger <> Me.Trigger Then Me.MoniSizeChange()

        Return Alarm
    End Function

    ''' <summary>
    ''' Clears the trigger out on the unit for the button's channel and hides the button. Once no
    ''' enabled channel shows a button, the form shrinks by one button height, the same amount
    ''' FormSizeChange adds for the button row.
    ''' </summary>
    Private Sub TriggerOut(ByVal sender As Object, ByVal e As EventArgs)
        Dim sdr As Button = DirectCast(sender, Button)
        Dim index As Integer = CInt(sdr.Tag)

        ' トリガーアウトリセット
        Module2321.ClearTriggerOut(index)
        sdr.Visible = False

        ' トリガーアウトボタン表示状態チェック
        Dim visibleCount As Integer = 0
        For i As Integer = 0 To Me.TriggerOutButton.GetUpperBound(0)
            If Me.CHEnabled(i) = 1 And Me.TriggerOutButton(i).Visible Then
                visibleCount += 1
            End If
        Next
        If visibleCount = 0 Then
            Me.Size = New Size(Me.Size.Width, Me.Size.Height - TriggerOutButton(0).Height)
        End If
    End Sub

    Protected Overrides Sub Item_Click()
        If Module9768Option.IsOptionDravoNorEnabled() Then 'オプション仕様
            ' Under the option, slots 5 to 7 are shown as "-", matching the defaults that Init
            ' turns off.
            MeasItemString = {My.Resources.FormMonitor2321_Res.Res_WaveRMS, "Mean", "Peak", "Bottom", "RMS", "-", "-", "-", "Logic"} '測定項目欄の表示文字列
        Else
            MeasItemString = {"Inst", "Mean", "Peak", "Bottom", "RMS", "p-p", "Ap", "CF", "Logic"}
        End If
        ' The dialog receives the current flag arrays; they are copied back only on OK, so Cancel
        ' leaves the layout untouched.
        Me.ItemSettingForm2321 = New FormMoniItemSetting2332(MeasModule, "CH", CHString, MeasItemString, Me.CHEnabled, Me.Enabled_MeasItem, 2)
        Me.ItemSettingForm2321.ShowDialog()
        'OKボタンの時のセットアップ キャンセルのときには何もしない
        If Me.ItemSettingForm2321.DialogResult = Windows.Forms.DialogResult.OK Then
            'セットアップの保存 CH.測定項目配列別々に用意
            For j As Integer = 0 To CHEnabled.GetUpperBound(0)
                Me.CHEnabled(j) = Me.ItemSettingForm2321.CHEnabled(j)
            Next j
            For n As Integer = 0 To Enabled_MeasItem.GetUpperBound(0)
                Me.Enabled_MeasItem(n) = Me.ItemSettingForm2321.MeasItemEnabled(n)
            Next n
            'セットアップの保存ここまで
            Me.DrawMonitor()
        End If
        ' The dialog is disposed whatever the result, after its values have been read.
        Me.ItemSettingForm2321.Dispose()
    End Sub

    ''' <summary>
    ''' Skips channels without a logic control.
    ''' </summary>
    Protected Overrides Sub ChangeBackColor()
        For Each m As MonitorList In Me.Moni
            m.Monitor.BackColor = Me.BackColor
        Next
        For Each logic As ControlMonitor2321Logic In Me.LogicItem
            If logic IsNot Nothing Then logic.BackColor = Me.BackColor
        Next
    End Sub

    ' ヘッダー幅
    Private Function HeaderHeight() As Integer
        Select Case Me.NowMoniSize
            Case 0
                Return 28               ' 96dpi:28 120dpi:35
            Case 1, 2
                Return 20               ' 96dpi:20 120dpi:25
            Case 3
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Left offset of the grid for monitor sizes 0 to 3; size 3 has none.
    ''' </summary>
    Private Function HeaderWidth() As Integer
        Select Case Me.NowMoniSize
            Case 0
                Return 25               ' 96dpi:25 120dpi:31
            Case 1
                Return 20               ' 96dpi:20 120dpi:25
            Case 2
                Return 15
            Case 3
                Return 0
        End Select
    End Function

    ' モニタリングのサイズ変更
    Protected Overrides Sub MoniSizeChange()
        Me.SuspendLayout()

        'モニタサイズでのフォント設定
        Call Me.ModuleCommentFontChange()
        ' 列の幅
        Dim Point(1) As Integer   ' 列の左上座標
        Dim Left As Integer = 0   ' ひとつ前の列の右下座標保存
        ' 縦(n)の最大幅を求める
        If Me.NowMoniSize <> 3 AndAlso Me.MoniPoint.GetUpperBound(0) = 0 Then
            Point(0) = 28 + Me.LabModule.Width
        End If
        If Me.NowMoniSize <> 4 Then
            For i As Integer = 0 To Me.MoniPoint.GetUpperBound(0)
                For n As Integer = 0 To Me.MoniPoint.GetUpperBound(1)
                    If Me.MoniPoint(i, n) >= 0 Then
                        With Me.Moni(Me.MoniPoint(i, n)).Monitor
                            ' Row Y from the stored grid point times the monitor height sets the
                            ' vertical position; X follows the previous column.
                            Dim SearchCont As Control = Me.Controls(Me.Controls.IndexOf(Me.Moni(Me.MoniPoint(i, n)).Monitor))
                            .MonitorSize = Me.NowMoniSize
                            If Point(i) < .Size.Width + Left Then Point(i) = .Size.Width + Left
                            SearchCont.Location = New Point(Me.HeaderWidth + Left, Me.HeaderHeight + .Size.Height * Me.Moni(Me.MoniPoint(i, n)).Point.Y)
                        End With
                    End If
                Next n
                Left = Point(i)
            Next i
        End If

        Call Me.Comment_Button_Visible() '各コメント、ボタンの表示設定
        Call Me.FormSizeChange(Point)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Places the logic controls side by side below the monitors, but only for sizes 2 and 3. When
    ''' mWidth is 0, it takes the first logic width and writes it back into the caller's Width(0).
    ''' It returns the first logic width plus 3, times the count, by the first logic height.
    ''' </summary>
    Private Function SetLogicMonitorPoint(ByVal mHeight As Integer, ByRef mWidth As Integer) As Size
        Dim LogicCount As Integer = 0  '表示するロジック数
        Dim LogicSize As New Size
        For i As Integer = 0 To Me.LogicItem.GetUpperBound(0)
            If LogicItem(i) Is Nothing Then
                Continue For
            End If
            LogicItem(i).ControlSize = Me.NowMoniSize
            If mWidth = 0 Then
                mWidth = LogicItem(i).Width
            End If
            If Me.NowMoniSize = 2 Then
                LogicItem(i).Location = New Point(Me.HeaderWidth + mWidth * LogicCount, Me.HeaderHeight + mHeight + 8)
            ElseIf Me.NowMoniSize = 3 Then
                LogicItem(i).Location = New Point(Me.HeaderWidth + (mWidth + 3) * LogicCount, Me.HeaderHeight + mHeight)
            End If
            If LogicCount = 0 Then
                LogicSize = LogicItem(i).Size
            End If
            LogicCount += 1
        Next i
        Return New Size((LogicSize.Width + 3) * LogicCount, LogicSize.Height)
    End Function

    ''' <summary>
    ''' Bref counts enabled channels up to i, so each button sits under its own column. For example,
    ''' with only channel 1 enabled, its button gets Bref 0 and, at size 2, x = HeaderWidth + 20.
    ''' Returns the number of visible buttons.
    ''' </summary>
    Private Function SetButtonPoint(ByVal bHeight As Integer, ByVal bWidth As Integer) As Integer
        Dim bCount As Integer = 0
        Dim Bref As Integer = -1
        For i As Integer = 0 To CH_MAX_INDEX
            If Me.CHEnabled(i) <> 1 Then
                TriggerOutButton(i).Visible = False
            Else
                Bref += 1
            End If
            If Me.TriggerOutButton(i).Visible Then
                If Me.NowMoniSize = 2 Then
                    Me.TriggerOutButton(i).Location = New Point(Me.HeaderWidth + bWidth * Bref + 20, Me.HeaderHeight + bHeight + 5)
                ElseIf Me.NowMoniSize = 3 Then
                    Me.TriggerOutButton(i).Location = New Point(Me.HeaderWidth + bWidth * Bref + 30, Me.HeaderHeight + bHeight)
                End If
                bCount += 1
            End If
        Next
        Return bCount
    End Function

    ''' <summary>
    ''' Height is rows times the default monitor height, plus the logic row, the button row and an 8
    ''' margin except at size 3; width is the widest column edge.
    ''' </summary>
    Private Sub FormSizeChange(ByVal Width() As Integer)
        ' フォームサイズ設定

        If Me.NowMoniSize = 4 Then ' アイコンまで最小
            ' Size 4 shrinks the form to an icon, with no layout.
            Me.Size = New Size(23, 23)
            Exit Sub
        End If

        Dim MaxHeight As Integer    '初期化
        Dim MaxWidth As Integer     '初期化

        If Me.Moni.Length <> 0 Then
            ' The row count comes from MoniPoint's item dimension; with no value monitors this
            ' part stays 0.
            MaxHeight += Me.Moni(0).Monitor.DefaultHeight * (Me.MoniPoint.GetUpperBound(1) + 1)
        End If
        ' 列の幅の最大を求める
        Dim p As Integer
        For Each p In Width
            If MaxWidth < p Then
                MaxWidth = p
            End If
        Next
        If Me.Enabled_MeasItem(LOGIC_INDEX) Then ' ロジック処理
            Dim LogicSize As Size = Me.SetLogicMonitorPoint(MaxHeight, Width(0))
            MaxHeight += LogicSize.Height
            ' With logic only, the logic row sets the form width.
            If Me.Moni.Length = 0 Then
                MaxWidth = LogicSize.Width
            End If
        End If
        'ボタン処理
        If Me.SetButtonPoint(MaxHeight, Width(0)) <> 0 Then
            MaxHeight += Me.TriggerOutButton(0).Height
        End If
        ' 8でコメント
        If Me.NowMoniSize <> 3 Then 'スモーク版以外
            MaxHeight += 8
        End If
        ' Layoutの幅・高さは固定値
        Me.Size = New Size(Me.HeaderWidth + MaxWidth, Me.HeaderHeight + MaxHeight)
    End Sub

    'モニタサイズでのフォント設定
    '  96dpi: 12/9.75/6 LargeFont: 9.5/7.75/4.75
    '  ModuleApp.LargeFontFlag  96dpi: 12/9.75/6 LargeFont: 12/10/8
    Private Sub ModuleCommentFontChange()
        Select Case Me.NowMoniSize
            Case 0
                SetModuleCommentFont(New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold))
            Case 1
                SetModuleCommentFont(New System.Drawing.Font("MS UI Gothic", 12.3!, System.Drawing.FontStyle.Bold))
            Case 2
                SetModuleCommentFont(New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold))
        End Select
    End Sub

    ''' <summary>
    ''' Size 3 hides the module label and the monitor button.
    ''' </summary>
    Private Sub Comment_Button_Visible()
        Me.LabModule.Visible = Me.NowMoniSize <> 3
        Me.MoniButton.Visible = Me.NowMoniSize <> 3
    End Sub

    ''' <summary>
    ''' Point holds (column, row), and only Y is used when placing the monitor vertically.
    ''' </summary>
    Protected Structure MonitorList
        Dim MemberIndex As Integer         ' メンバIndex
        Dim Point As Point               ' 座標
        Dim Monitor As ControlMonitor        ' モニタ
    End Structure
End Class
