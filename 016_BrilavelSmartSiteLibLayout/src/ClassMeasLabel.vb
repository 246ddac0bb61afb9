Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

''' <summary>
''' A layout part that shows a member's current value as text, coloured by alarm state. For ordinary
''' members this is a formatted number with an optional unit; for logic members it is a configurable
''' ON or OFF comment.
''' </summary>
Public Class ClassMeasLabel
    Inherits ClassFormControl

    Public Sub New(ByVal CreateData As ClassMeasMember, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)
        ' 測定項目ラベル
        With MeasLabel
            .Size = New Size(32, 12)
            ' ?? stays visible while no member is assigned.
            .Text = "??"
            .Location = Pos
            .TextAlign = ContentAlignment.MiddleRight
        End With
        ' Forms.Controlsにadd
        a_Parent.Controls.Add(MeasLabel)
        ' LayoutControlプロパティに設定
        MyBase.Init(MeasLabel, EnumLayoutPartsType.MeasLabel, CreateData, SaveData, EnumAttribute.UseMeasMember)

        MenuUnit = New System.Windows.Forms.MenuItem(My.Resources.Res_ClassLayout.Res_Unit1, AddressOf Me.MenuUnit_Click)
        ' The unit is shown by default; a saved Monitor record overrides this just below.
        MenuUnit.Checked = True
        Me.Context.MenuItems.Add(0, MenuUnit)

        MenuComment = New System.Windows.Forms.MenuItem(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MenuONOFF, AddressOf Me.MenuComment_Click)
        Me.Context.MenuItems.Add(1, MenuComment)

        ' Without a saved Monitor the comments stay Nothing, which makes the logic display fall
        ' back to the default resource label.
        If SaveData IsNot Nothing AndAlso SaveData.Monitor IsNot Nothing Then
            MenuUnit.Checked = SaveData.Monitor.Unit
            OnComment = SaveData.Monitor.OnComment
            OffComment = SaveData.Monitor.OffComment
        End If

        Call SetToolTip_MeasMember()
        ' This call comes after the saved unit flag and comments are restored, so the first text
        ' already uses them.
        ov_UpdateMeasValue() '初期値セット(測定中でない時,Labelが空白になるのを防ぐ)
    End Sub

    Protected Overrides Sub DisposeFunc()
        MeasLabel.Dispose()
        MeasLabel = Nothing

        Tool.Dispose()
        Tool = Nothing

        MenuUnit = Nothing
    End Sub

    Private MeasLabel As Label = New Label
    Private Tool As ToolTip = New ToolTip
    Private MenuUnit As MenuItem

    ' ############### 測定器項目未設定時に表示するツールチップの設定 ###############
    Private Sub SetToolTip_MeasMember()
        If MeasMember IsNot Nothing Then
            Tool.SetToolTip(MeasLabel, MeasMember.FullName)
        Else
            Tool.SetToolTip(MeasLabel, My.Resources.Res_ClassLayout.Res_MemberNothing)
        End If
    End Sub


    ' ############### ClassFormControlオーバーライドメソッド ###############
    Protected Overrides Sub ov_ChangedForeColor()
        ' ForeColor slot 1 holds the alarm colour and slot 0 the normal one; with no member the
        ' normal colour is used.
        Dim alarm As Integer = 0
        If MeasMember IsNot Nothing Then
            If MeasMember.IsAlarm Then
                alarm = 1
            End If
        End If
        MeasLabel.ForeColor = ForeColor(alarm)
    End Sub

    Protected Overrides Sub ov_ChangedMeasMember()
        SetToolTip_MeasMember()
    End Sub

    Protected Overrides Sub Context_Popup(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.Context_Popup(sender, e)

        ' The unit item is offered only for non-logic members, and the comment item only for logic
        ' members; with no member both are hidden.
        Me.MenuUnit.Visible = (MeasMember IsNot Nothing AndAlso Me.MeasMember.IsLogic = False)
        Me.MenuComment.Visible = (MeasMember IsNot Nothing AndAlso Me.MeasMember.IsLogic = True)
    End Sub


    ' ############### MenuItem処理 ###############
    Private Sub MenuUnit_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        ' The text is refreshed at once, so the unit appears or disappears without waiting for the
        ' next value.
        MenuUnit.Checked = Not MenuUnit.Checked
        Call ov_UpdateMeasValue()
    End Sub

    Private MenuComment As MenuItem
    Private OnComment As String
    Private OffComment As String
    Private Sub MenuComment_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim frm As New DialogInputTwoText
        frm.OffComment = Me.OffComment
        frm.OnComment = Me.OnComment

        ' Only OK copies the comments back, and the label picks them up at the next value update.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OffComment = frm.OffComment
            OnComment = frm.OnComment
        End If
        frm.Dispose()
    End Sub

    ' ############### 測定値受け取り ###############
    Protected Overrides Sub ov_UpdateMeasValue()
        If MeasMember Is Nothing Then
            'デザイン中の時に表示
            MeasLabel.Text = "??"
        Else
            With MeasMember
                ' For logic values, 0 shows OffComment and 1 shows OnComment, a Nothing comment
                ' falls back to the default label, and any other value shows --. An empty comment
                ' is not Nothing, so it is kept and then widened to two spaces.
                If .IsLogic Then
                    Dim txt As String = Nothing
                    If .MeasValue = 0 Then
                        If OffComment Is Nothing Then
                            txt = My.Resources.Res_ClassLayout.Res_ON_OFF_Label
                        Else
                            txt = OffComment
                        End If
                    ElseIf .MeasValue = 1 Then
                        If OnComment Is Nothing Then
                            txt = My.Resources.Res_ClassLayout.Res_ON_OFF_Label
                        Else
                            txt = OnComment
                        End If
                    Else ' No-Valid
                        txt = "--"
                    End If

                    If ModuleString.IsNullOrEmpty(txt) Then txt = "  "
                    MeasLabel.Text = txt

                    ' The colour of a logic value depends only on the value: 1 uses the alarm
                    ' colour and everything else the normal colour, whatever IsAlarm says.
                    If .MeasValue = 1 Then
                        MeasLabel.ForeColor = Me.ForeColor(1)
                    Else
                        MeasLabel.ForeColor = Me.ForeColor(0)
                    End If
                Else
                    Dim result As String = ""
                    Dim digit As String = ""
                    ' Format splits a valid value into number text and digit text, and digit is
                    ' appended when the unit item is checked. An invalid NaN value shows
                    ' StrMeasValue; any other invalid value shows just the unit or nothing.
                    If MeasMember.IsMeasValueValid Then
                        .Format(.MeasValue, result, digit)
                        If MenuUnit.Checked Then result &= digit
                    Else
                        If Single.IsNaN(MeasMember.MeasValue) Then
                            result = MeasMember.StrMeasValue
                        ElseIf MenuUnit.Checked Then
                            result &= MeasMember.Unit()
                        End If
                    End If
                    MeasLabel.Text = result

                    If .IsAlarm Then
                        MeasLabel.ForeColor = Me.ForeColor(1)
                    Else
                        MeasLabel.ForeColor = Me.ForeColor(0)
                    End If
                End If
            End With
        End If
    End Sub

    ' ############### ユーザー設定更新時に呼ばれる ###############
    Protected Overrides Sub ov_UpdateSetting(ByVal sender As ClassMeasMember)
        SetToolTip_MeasMember()
    End Sub

    ' ###############コントロールを ControlSave 形式にする ###############
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        ' When the record has no Monitor, neither the unit flag nor the comments are saved.
        If c.Monitor IsNot Nothing Then
            c.Monitor.Unit = Me.MenuUnit.Checked
            c.Monitor.OffComment = OffComment
            c.Monitor.OnComment = OnComment
        End If
    End Sub

    'ControlSaveのマスク
    Public Overrides Sub MaskLayoutItem(ByVal data As ControlSave)
        '外部出力無効
        data.LinkName = ""

        '固定色
        data.FontColor = Color.Black.ToArgb

        'アクティブ時自動サイズを無効に
        If data.AutoSize Then
            ' Fixed sizes pass through unchanged; only auto-sized parts are stored with a zero
            ' size.
            data.Size.Width = 0
            data.Size.Height = 0
        End If
    End Sub
End Class
