' Single-instance, modeless tool window that shows the sizes of the main form and of the layout
' owner control, and sets an operation mode on every picture layout part. ShowForm creates the
' window once, and later calls only change its owner. Two Disposed handlers run on close. The
' shared one clears the reference so the next ShowForm builds a new window, and the instance one
' detaches the resize events that the constructor attached.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib

Public Class DialogLayoutTool
    ''' <summary>
    ''' Holds the one open window, or Nothing when none is open.
    ''' </summary>
    Shared Instance As DialogLayoutTool
    Dim SysManager As MainObject.ClassSystemManager
    Dim LayoutManager As LibLayout.ClassLayoutManager

    Public Shared Sub ShowForm(ByVal Owner As Form, ByVal SysM As MainObject.ClassSystemManager, ByVal LayM As LibLayout.ClassLayoutManager)
        ' If a window already exists, SysM and LayM are ignored, so it keeps the managers it was
        ' built with.
        If Instance IsNot Nothing Then
            Instance.Owner = Owner
            Exit Sub
        End If

        Instance = New DialogLayoutTool(SysM, LayM)
        With Instance
            AddHandler .Disposed, AddressOf Instance_Disposed
            .Show(Owner)
        End With
    End Sub

    Private Shared Sub Instance_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing the reference makes IsInstance return False and lets ShowForm create a new
        ' window.
        RemoveHandler Instance.Disposed, AddressOf Instance_Disposed
        Instance = Nothing
    End Sub

    Public Shared Function IsInstance() As Boolean
        Return (Instance IsNot Nothing)
    End Function

    Public Shared Sub CloseForm()
        If Instance IsNot Nothing Then
            Instance.Close()
        End If
    End Sub


    Private Sub New(ByVal SysM As MainObject.ClassSystemManager, ByVal LayM As LibLayout.ClassLayoutManager)
        AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResource()

        Me.SysManager = SysM
        Me.LayoutManager = LayM

        ' Both events route to DispSize, so the fields follow the main form after a user resize
        ' ends and the layout control whenever its size changes.
        AddHandler Me.SysManager.GetMainForm().ResizeEnd, AddressOf Target_SizeChanged
        AddHandler Me.SysManager.LayoutOwnerControl.SizeChanged, AddressOf Target_SizeChanged

        ' Fills the fields once at startup, because no size event has fired yet.
        DispSize()
    End Sub

    Private Sub DialogLayoutTool_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' The main form and the layout control outlive this window. Left attached, they would call
        ' DispSize after SysManager is Nothing, and it would throw outside its Try block.
        RemoveHandler Me.SysManager.GetMainForm().ResizeEnd, AddressOf Target_SizeChanged
        RemoveHandler Me.SysManager.LayoutOwnerControl.SizeChanged, AddressOf Target_SizeChanged


        Me.SysManager = Nothing
    End Sub

    Private Sub Target_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        DispSize()
    End Sub

    Private Sub DispSize()
        Dim OwnerForm As Form = Me.SysManager.GetMainForm()
        ' If any assignment throws, the Catch discards it and the fields after it keep their
        ' previous values.
        Try

            Me.NumWindowHeight.Value = OwnerForm.Height
            Me.NumWindowWidth.Value = OwnerForm.Width
            Me.NumLayoutHeight.Value = Me.SysManager.LayoutOwnerControl.Height
            Me.NumLayoutWidth.Value = Me.SysManager.LayoutOwnerControl.Width

        Catch ex As Exception

        End Try

        OwnerForm = Nothing

    End Sub

    '閉じる
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAllOnOffDisplay.Click
        Dim LaysParts() As LibLayout.ClassFormControl
        LaysParts = Me.LayoutManager.GetAllLayoutParts()
        For Each TargetoPart As LibLayout.ClassFormControl In LaysParts
            ' Only ClassIoPicture parts are changed. The mode passed is True when the recognize
            ' option is selected and False otherwise.
            If TypeOf TargetoPart Is LibLayout.ClassIoPicture Then
                CType(TargetoPart, LibLayout.ClassIoPicture).SetOperationMode(RadioOpeRecognize.Checked)
            End If
        Next
        ' The message is shown even when no part matched.
        MsgBox(My.Resources.Res_DialogLayoutTool.Res_Setting)
    End Sub

    Private Sub InitResource()

        ' Sets every caption from the resources, so the displayed text follows the resource
        ' culture.
        Me.Text = My.Resources.Res_DialogLayoutTool.Res_TopText

        TabPage1.Text = My.Resources.Res_DialogLayoutTool.Res_Display
        TabPage2.Text = My.Resources.Res_DialogLayoutTool.Res_OnOff

        GroupBox1.Text = My.Resources.Res_DialogLayoutTool.Res_DisplaySize
        Label1.Text = My.Resources.Res_DialogLayoutTool.Res_WindowWidth
        Label2.Text = My.Resources.Res_DialogLayoutTool.Res_WindowHeight
        Label3.Text = My.Resources.Res_DialogLayoutTool.Res_DisplayWidth
        Label4.Text = My.Resources.Res_DialogLayoutTool.Res_DisplayHeight
        Button3.Text = My.Resources.Res_DialogLayoutTool.Res_ButtonSetting

        Label5.Text = My.Resources.Res_DialogLayoutTool.Res_IndicatorInfo
        GroupOpe.Text = My.Resources.Res_DialogLayoutTool.Res_OpeSetting
        RadioOpeJudge.Text = My.Resources.Res_DialogLayoutTool.Res_JudgeText
        LabelOpeJudge.Text = My.Resources.Res_DialogLayoutTool.Res_JudgeInfo
        RadioOpeRecognize.Text = My.Resources.Res_DialogLayoutTool.Res_RecognizeText
        LabelOpeRecognize.Text = My.Resources.Res_DialogLayoutTool.Res_RecognizeInfo
        ButtonAllOnOffDisplay.Text = My.Resources.Res_DialogLayoutTool.Res_ButtonSetting

        ButtonClose.Text = My.Resources.Res_DialogLayoutTool.Res_ButtonClose
    End Sub
End Class
