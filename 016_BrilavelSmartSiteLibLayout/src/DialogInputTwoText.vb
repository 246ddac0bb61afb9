' A modal dialog for entering two comment texts, one for the OFF state and one for the ON state.
' The constructor builds the designer controls and then fills all captions from Res_Common. OK
' asks for confirmation when both texts are empty and stays open unless the user answers Yes,
' while Cancel closes with a Cancel result.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibLayout.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common


Public Class DialogInputTwoText

    ''' <summary>
    ''' InitResource must run after InitializeComponent, because the labels and buttons it captions
    ''' are only created there.
    ''' </summary>
    Sub New()

        ' この呼び出しはデザイナーで必要です。
        Me.InitializeComponent()

        'リソース初期化
        Call Me.InitResource()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub


    ''' <summary>OFF時に表示されるコメント</summary>
    Public Property OffComment As String
        Get
            ' There is no backing field, so the value is always whatever the OFF text box holds at
            ' that moment.
            Return Me.TextOff.Text
        End Get
        Set(ByVal value As String)
            Me.TextOff.Text = value
        End Set
    End Property

    ''' <summary>ON時に表示されるコメント</summary>
    Public Property OnComment As String
        Get
            Return Me.TextOn.Text
        End Get
        Set(ByVal value As String)
            Me.TextOn.Text = value
        End Set
    End Property


#Region "リソース"

    ''' <summary>
    ''' OKボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        If ModuleString.IsNullOrEmpty(Me.OffComment) AndAlso ModuleString.IsNullOrEmpty(Me.OnComment) Then
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
            ' dialog open. One filled text is enough to skip the prompt.
            If ModuleSystem.AppMsgBox(Res_Common.Res_TwoTextInfo, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                ' Setting None stops the form from closing, so the user can go on editing both
                ' texts.
                DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            End If
        End If

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' リソース初期化
    ''' </summary>
    Private Sub InitResource()

        Me.Text = Res_Common.Res_OnOffTop
        Me.LabelTitle.Text = Res_Common.Res_OnOffTitle
        Me.LabelOff.Text = Res_Common.Res_ChkOff
        Me.LabelOn.Text = Res_Common.Res_ChkOn

        Me.ButtonOK.Text = Res_Common.Res_ButOK
        Me.ButtonCancel.Text = Res_Common.Res_ButCancel

    End Sub


#End Region


End Class
