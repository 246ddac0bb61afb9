' Shows a small button that displays whether alarm monitoring is on or off for the bound
' measurement member, and toggles it when clicked. The constructor places the button on the parent
' and registers it with the base layout class. It also adds a context-menu item for editing the ON
' and OFF captions, and takes those captions from saved data when present. DispAlarmValue picks
' the caption and colour from MeasMember.AlarmEnabled. It runs again when the member changes, when
' its settings update and after the caption dialog closes, and ToControlSaveEach writes the
' captions back for saving.
Imports Brilavel.SmartSite.MainObject


Public Class ClassAlarmOnOffButton
    Inherits ClassFormControl

    Private AlarmButton As New Button
    Private Tool As New ToolTip
    Private MenuComment As Windows.Forms.MenuItem
    Private OnComment As String
    Private OffComment As String


    Public Sub New(ByVal CreateData As ClassMeasMember, ByVal SaveData As ControlSave, _
                    ByVal Pos As Point, ByVal a_Parent As Control, _
                    ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)
        Me.AlarmButton.Size = New Size(32, 12)
        Me.AlarmButton.Location = Pos
        Me.AlarmButton.Text = "  "
        a_Parent.Controls.Add(Me.AlarmButton)
        ' Registers the button with the base class as an AlarmOnOff part, with flags for data
        ' display, the context menu and effects.
        Me.Init(AlarmButton, EnumLayoutPartsType.AlarmOnOff, CreateData, SaveData, EnumAttribute.DispData Or EnumAttribute.ContextEnabled Or EnumAttribute.AllEffectEnabled)

        MenuComment = New MenuItem(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MenuONOFF, AddressOf MenuComment_Click)
        ' Inserted at index 0, so the caption editor is the first entry of the context menu.
        Me.Context.MenuItems.Add(0, MenuComment)
        MenuComment.Visible = True
        ' Without saved monitor settings, the fixed default captions are used and the OFF colour
        ' slot ForeColor(0) is set to black. Saved layouts keep the colours the base class already
        ' holds.
        If SaveData IsNot Nothing AndAlso SaveData.Monitor IsNot Nothing Then
            OnComment = SaveData.Monitor.OnComment
            OffComment = SaveData.Monitor.OffComment
        Else
            OnComment = "監視中"
            OffComment = "停止中"
            ForeColor(0) = Color.Black
        End If
        SetToolTip_MeasMember()
        DispAlarmValue()
    End Sub

    Protected Overrides Sub DisposeFunc()
        AlarmButton.Dispose()
        AlarmButton = Nothing

        Tool.Dispose()
        Tool = Nothing

        MenuComment = Nothing
    End Sub

    Private Sub SetToolTip_MeasMember()
        If MeasMember IsNot Nothing Then
            Me.Tool.SetToolTip(AlarmButton, "[Alarm ON/OFF] " & MeasMember.FullName)
        Else
            Me.Tool.SetToolTip(AlarmButton, My.Resources.Res_ClassLayout.Res_MemberNothing)
        End If

    End Sub

    Protected Overrides Sub ov_ChangedMeasMember()
        SetToolTip_MeasMember()
        DispAlarmValue()
    End Sub
    ''' <summary>
    ''' Edits both captions in a two-text dialog. On any result but OK the old captions stay, and
    ''' the display is refreshed either way.
    ''' </summary>
    Private Sub MenuComment_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        With New DialogInputTwoText
            .OffComment = Me.OffComment
            .OnComment = Me.OnComment
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                OffComment = .OffComment
                OnComment = .OnComment
            End If
            .Dispose()
        End With
        Me.DispAlarmValue()

    End Sub

    ''' <summary>
    ''' A click flips the member's alarm flag through its parent module by passing the negated
    ''' current AlarmEnabled. With no member bound, the click does nothing.
    ''' </summary>
    Protected Overrides Sub ControlClickFunc()
        If MeasMember IsNot Nothing Then
            MeasMember.Parent.SetPcAlarmEnabled(MeasMember, Not MeasMember.AlarmEnabled, True)
        End If
    End Sub
    ''' <summary>
    ''' ON shows OnComment with ForeColor(1) and OFF shows OffComment with ForeColor(0). "??" marks
    ''' a button with no member.
    ''' </summary>
    Private Sub DispAlarmValue()
        If MeasMember Is Nothing Then
            AlarmButton.Text = "??"
        Else
            If MeasMember.AlarmEnabled Then
                AlarmButton.Text = OnComment
                AlarmButton.ForeColor = ForeColor(1)
            Else
                AlarmButton.Text = OffComment
                AlarmButton.ForeColor = ForeColor(0)
            End If
        End If
    End Sub
    Protected Overrides Sub ov_UpdateSetting(ByVal sender As ClassMeasMember)
        Me.DispAlarmValue()
        SetToolTip_MeasMember()
    End Sub

    ''' <summary>
    ''' Captions are only persisted when the save record has a Monitor section; otherwise they are
    ''' not stored.
    ''' </summary>
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        If c.Monitor IsNot Nothing Then
            c.Monitor.OnComment = OnComment
            c.Monitor.OffComment = OffComment
        End If
    End Sub
End Class
