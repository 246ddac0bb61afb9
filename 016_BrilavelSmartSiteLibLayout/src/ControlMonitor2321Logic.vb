' Shows a logic channel's measurement members as a row of small labels next to a channel caption.
' Each label shows a fixed ON/OFF text when its member's value is valid and is blank otherwise;
' its color tells a zero value from a non-zero one. Mouse events from the labels, the caption and
' the control itself are re-raised as one set of events, so the host can move the control.
' RefreshMeasValue updates every member index on each call, and ControlSize moves the labels when
' the display size changes.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib


Partial Friend Class ControlMonitor2321Logic

    'Labelをマウスで実行した時の移動用
    Public Event LabelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event LabelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event LabelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    'ツールチップ用クラス
    Private ModuleTip As New [Lib].ControlToolTip()

    'CH利用状況
    Private CHUse As Integer = 0
    '利用状況をSTRINGに変換
    Private ON_OFF_Label As String = My.Resources.ControlMonitor2321Logic_Res.Res_ON_OFF_Label


    '2321ロジックメンバーオブジェクト
    Private MeasMember As ClassMeasMember()
    'ロジックのON/OFFパターン
    Private LogicItem(3) As Label

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="a_MeasMember">ロジックのメジアメント</param>
    ''' <param name="CHIndex">ロジックのチャンネル配列（０：A  １：B ）</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal a_MeasMember() As ClassMeasMember, ByVal CHIndex As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ' AutoScaleMode設定
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        ' The array must hold at least one member, because element 0's Parent supplies the tooltip
        ' text below.
        MeasMember = a_MeasMember
        If CHIndex = 0 Then
            Me.CHMoni.Text = "CH A(1-4)"
        Else
            Me.CHMoni.Text = "CH B(1-4)"
        End If

        ' LogicItem is declared with upper bound 3, so four labels are created.
        For i As Integer = 0 To Me.LogicItem.GetUpperBound(0)

            Me.LogicItem(i) = New Label
            Me.LogicItem(i).AutoSize = True
            ' Labels sit 15 px apart, starting 10 px right of the caption; with the caption at X=5
            ' and width 60, label 0 goes at X=75 and label 1 at X=90.
            Me.LogicItem(i).Location = New Point(Me.CHMoni.Location.X + CHMoni.Width + 10 + 15 * i, Me.CHMoni.Location.Y)
            Me.Controls.Add(Me.LogicItem(i))

            'イベントをコントロールのサイズ分設定する
            AddHandler Me.LogicItem(i).MouseDown, AddressOf Control_MouseDown
            ' The labels use the same handlers as the caption, so a drag that starts on any label
            ' reaches the host the same way.
            AddHandler Me.LogicItem(i).MouseMove, AddressOf Control_MouseMove
            AddHandler Me.LogicItem(i).MouseUp, AddressOf Control_MouseUp
        Next

        'ツールチップ設定
        Me.ModuleTip.SetToolTip(Me, MeasMember(0).Parent.FullName)
        ' This runs after the labels are added to Controls, so they get the tooltip too.
        Me.ModuleTip.SetToolTips(Me.Controls, MeasMember(0).Parent.FullName)
    End Sub


    Private Sub ControlMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.ModuleTip.Dispose()
        Me.ModuleTip = Nothing
    End Sub

#Region "測定値のイベント"

    Private Sub Control_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CHMoni.MouseDown, Me.MouseDown
        RaiseEvent LabelMouseDown(sender, e)
    End Sub

    Private Sub Control_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CHMoni.MouseMove, Me.MouseMove
        RaiseEvent LabelMouseMove(sender, e)
    End Sub

    Private Sub Control_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CHMoni.MouseUp, Me.MouseUp
        RaiseEvent LabelMouseUp(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' 測定値更新用メッソド
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub RefreshMeasValue(ByVal MonitorColor() As Color)
        For i As Integer = 0 To MeasMember.GetUpperBound(0)
            ' CHUse is set to 2 for a valid zero value, 1 for a valid non-zero value and 0 for an
            ' invalid value. SetONOFF and ChangeColor then read that code.
            If MeasMember(i).IsMeasValueValid() = True Then
                '測定する場合
                CHUse = IIf(MeasMember(i).MeasValue = 0.0F, 2, 1)
            Else
                'その他（測定しない）
                CHUse = 0
            End If
            '測定値反映
            SetONOFF(LogicItem(i))
            '色変更処理
            ChangeColor(LogicItem(i), MonitorColor)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the last non-null palette, so a call with Nothing reuses the previous colors.
    ''' </summary>
    Dim t() As Color

    Private Sub ChangeColor(ByVal Item As Label, ByVal c() As Color)

        If c IsNot Nothing Then
            t = c
        End If

        '前回の情報を引き継ぐ
        If (t Is Nothing) = False Then

            ' A non-zero value takes color index 1 and a zero value takes index 0. For an invalid
            ' value the color is left unchanged, and the label is blank anyway.
            Select Case CHUse
                Case 1
                    Item.ForeColor = t(1)
                Case 2
                    Item.ForeColor = t(0)
                Case Else
            End Select

        End If

    End Sub

    Private Sub SetONOFF(ByVal Item As Label)

        Select Case CHUse
            Case 0
                Item.Text = ""
            ' Zero and non-zero both show the same text; only ChangeColor tells them apart.
            Case 1, 2
                Item.Text = ON_OFF_Label
            Case Else
        End Select

    End Sub

    Dim Monisize As Integer
    ''' <summary>
    ''' サイズ変更用
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ControlSize() As Integer
        Get
            Return Monisize
        End Get
        Set(ByVal value As Integer)
            Monisize = value
            ' Size 2 uses a 10 px gap after the caption and size 3 uses 19 px. Any other value
            ' still gets stored but leaves the labels where they are.
            Select Case value
                Case 2
                    For i As Integer = 0 To Me.LogicItem.GetUpperBound(0)
                        Me.LogicItem(i).Location = New Point(Me.CHMoni.Location.X + CHMoni.Width + 10 + 15 * i, Me.CHMoni.Location.Y)
                    Next
                Case 3
                    For i As Integer = 0 To Me.LogicItem.GetUpperBound(0)
                        Me.LogicItem(i).Location = New Point(Me.CHMoni.Location.X + CHMoni.Width + 19 + 15 * i, Me.CHMoni.Location.Y)
                    Next
                Case Else
                    ModuleApp.BugMsgBox("Size()")
            End Select
        End Set
    End Property

End Class
