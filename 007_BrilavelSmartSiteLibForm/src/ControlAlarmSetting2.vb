' Provides a user control for editing a low and a high alarm threshold with their unit labels,
' plus an optional filter width. LoadSetting fills the controls from stored values, formatting the
' thresholds with a digit/exponent index that the LoValue and HiValue properties later reuse to
' parse the edited text back. While LoadSetting runs, the fLoading flag keeps the text boxes'
' change handler from raising AlarmTextChanged. CheckSetting validates the input before the caller
' reads the values. When it fails, it selects the given list item, focuses the offending control
' and shows a message.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember

Public Class ControlAlarmSetting2
		Inherits System.Windows.Forms.UserControl

#Region "メンバ"

		Public Event AlarmTextChanged(ByVal sender As ControlAlarmSetting2)
		''' <summary>
		''' Set only by LoadSetting and used both to format and to parse the thresholds, so
		''' LoadSetting must run before LoValue or HiValue is read.
		''' </summary>
		Private DgtExpIndex As Integer
		''' <summary>
		''' True only while LoadSetting writes to the text boxes, so programmatic changes do not
		''' count as user edits.
		''' </summary>
		Private fLoading As Boolean

#End Region

#Region "コンストラクタ"
		Public Sub New()

				ModuleFormTool.AutoScaleModeSetting(Me)

				' この呼び出しは、Windows フォーム デザイナに必要です。
				InitializeComponent()

				'DBの「SansSerif,9pt」でフォントを設定する(フォント名が環境日英で異なる為)
				ModuleFormTool.DefaultFontSetting(Me)

				' Runs after InitializeComponent so the resource strings overwrite the designer's
				' label text.
				InitResources()
		End Sub
#End Region

#Region "設定読込"
		Public Sub LoadSetting(ByVal Comment As String _
										, ByVal LoValue As Single _
										, ByVal HiValue As Single _
										, ByVal Unit As String _
										, ByVal a_DgtExpIndex As Integer _
										, ByVal FilterWidth As Integer _
										, Optional ByVal FilterEnabled As Boolean = False _
										, Optional ByVal FilterMax As Integer = 255)
				fLoading = True

				Me.GroupAlPC.Text = Comment
				Me.DgtExpIndex = a_DgtExpIndex

				Me.TextAlLow.Text = ClassMeasMemberSetting.ToAlarmString(LoValue, Me.DgtExpIndex)
				Me.TextAlHi.Text = ClassMeasMemberSetting.ToAlarmString(HiValue, Me.DgtExpIndex)
				Me.LabelAlLowUnit.Text = Unit
				Me.LabelAlHiUnit.Text = Unit

				' The span label and Maximum are set before Value, so a width up to FilterMax is
				' accepted.
				Me.FilterVisible = FilterEnabled
				Me.LabelSpan.Text = "(1 - " + FilterMax.ToString + ")"
				Me.NumFilter.Maximum = FilterMax
				' NumericUpDown throws when Value lies outside Minimum to Maximum. For example,
				' with FilterMax 255 and FilterWidth 300, the catch sets the control to its
				' Minimum instead.
				Try
						Me.NumFilter.Value = FilterWidth
				Catch ex As Exception
						Me.NumFilter.Value = Me.NumFilter.Minimum
				End Try

				' Cleared only at the end, so edits made after loading raise AlarmTextChanged
				' again.
				fLoading = False
      End Sub
#End Region

#Region "公開プロパティ"
    Public Property FilterVisible As Boolean
        Get
            Return Me.PanelFilter.Visible
        End Get
        Set(value As Boolean)
            Me.PanelFilter.Visible = value
        End Set
    End Property

    Public Property HiLoVisible As Boolean
        Get
            Return Me.PanelHiLo.Visible
        End Get
        Set(value As Boolean)
            Me.PanelHiLo.Visible = value
        End Set
    End Property

    Public Property LoText As String
        Get
            Return Me.TextAlLow.Text
        End Get
        Set(value As String)
            Me.TextAlLow.Text = value
        End Set
    End Property

    Public Property HiText As String
        Get
            Return Me.TextAlHi.Text
        End Get
        Set(value As String)
            Me.TextAlHi.Text = value
        End Set
    End Property

    Public ReadOnly Property LoValue As Single
        Get
            ' The parse depends on the DgtExpIndex stored by the last LoadSetting call.
            Return ClassMeasMemberSetting.ToAlarmLoValue(Me.TextAlLow.Text, Me.DgtExpIndex)
        End Get
    End Property

    Public ReadOnly Property HiValue As Single
        Get
            Return ClassMeasMemberSetting.ToAlarmHiValue(Me.TextAlHi.Text, Me.DgtExpIndex)
        End Get
    End Property

    Public ReadOnly Property FilterWidth As Integer
        Get
            Return CInt(Me.NumFilter.Value)
        End Get
    End Property
#End Region

#Region "チェック"
    '*********************************************
    '
    '[機能]  入力データチェック
    '
    '[引数]   ListViewItem
    '
    '[戻値]   Boolean
    '
    '*********************************************
    Public Function CheckSetting(ByVal Item As System.Windows.Forms.ListViewItem _
           ,Optional ByVal IntAlarm2300Module As Brilavel.SmartSite.MainObject.ClassMeasModule = Nothing) As Boolean

        Dim ErrMsg As String
        Dim FocusControl As System.Windows.Forms.TextBox

            ErrMsg = ""
            FocusControl = Nothing


            ' A Nothing argument or any other module type fails this TypeOf test, which skips the
            ' filter limit check.
            If TypeOf IntAlarm2300Module Is Brilavel.SmartSite.MainObject.Class2300MeasModule Then
                Dim M2300 As Brilavel.SmartSite.MainObject.Class2300MeasModule = CType(IntAlarm2300Module, Brilavel.SmartSite.MainObject.Class2300MeasModule)

                Dim FilterWidth As Integer = CInt(Me.NumFilter.Value)

                ' Modules without the 16-bit alarm filter version cannot take a width above 255.
                ' For example, 300 is rejected here before the threshold text is checked.
                If M2300.IsEnabledVersionAlarmFilter16bit = False Then
                    If 255 < FilterWidth Then
                        If Item IsNot Nothing Then
                            Item.Selected = True
                        End If

                        Me.NumFilter.Focus()

                        MsgBox("Since the module version is old, please set up filter time within in 255 seconds.", vbExclamation)
                        Return False
                    End If
                End If

            End If

            Dim CheckResult As Brilavel.SmartSite.MainObject.ModuleMeasMember.ClassMeasMemberSetting.CheckAlarmStringResult
            ' The message shown below is whatever ErrMsg holds after this call.
            CheckResult = ClassMeasMemberSetting.CheckAlarmString(Me.TextAlLow.Text, Me.TextAlHi.Text, ErrMsg)

            Select Case CheckResult
                Case ClassMeasMemberSetting.CheckAlarmStringResult.Ok
                    Return True
                Case ClassMeasMemberSetting.CheckAlarmStringResult.LoError
                    FocusControl = TextAlLow
                ' Any result other than Ok or LoError puts the focus on the high threshold box.
                Case Else
                    FocusControl = TextAlHi
            End Select

        'エラー
        If Item IsNot Nothing Then
            Item.Selected = True
        End If
        ModuleString.FocusTextBox(FocusControl)

        MsgBox(ErrMsg, MsgBoxStyle.Exclamation)

        Return False

    End Function

#End Region
#Region "Uiコントロール"

    ''' <summary>
    ''' Both threshold boxes share this handler, so an edit to either box raises the same event.
    ''' </summary>
    Private Sub TextAl_TextChanged(sender As Object, e As System.EventArgs) Handles TextAlLow.TextChanged, TextAlHi.TextChanged
        If Me.fLoading = False Then
            RaiseEvent AlarmTextChanged(Me)
        End If
    End Sub
#End Region

    Private Sub InitResources()
        Me.LabelSec.Text = My.Resources.ControlAlarmSetting2_Res.Res_Sec
        Me.LabelFilter1.Text = My.Resources.ControlAlarmSetting2_Res.Res_Filter1
        Me.LabelLo.Text = My.Resources.ControlAlarmSetting2_Res.Res_Lo
        Me.LabelHi.Text = My.Resources.ControlAlarmSetting2_Res.Res_Hi
    End Sub

End Class
