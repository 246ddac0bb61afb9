' Modal dialog that sets whether a layout picture refreshes automatically, the refresh interval in
' seconds (1 to 9999) and the image file to use. The constructor fills the controls from the
' caller's values and clamps the interval, and the Load handler then applies the checkbox state.
' OK checks the interval first. When auto-refresh is on, it also requires an existing, non-GIF
' file before it returns DialogResult.OK. After OK, the caller reads the accepted interval from
' IntervalSec.
Imports Brilavel.SmartSite.Lib

Public Class DialogLayoutPictureSetting

    Private Const MIN_INTERVAL_SEC As Integer = 1
    Private Const MAX_INTERVAL_SEC As Integer = 9999
    ''' <summary>
    ''' Maximum number of characters in the interval box; four digits already cover
    ''' MAX_INTERVAL_SEC.
    ''' </summary>
    Private Const INTERVAL_NUM As Integer = 4

    Private _file_path As String


    ''' <summary>
    ''' Public result field for the caller. The constructor sets it to the clamped start value, and
    ''' checkIntervalSecIsOK overwrites it only when validation succeeds.
    ''' </summary>
    Public IntervalSec As Integer = MIN_INTERVAL_SEC

    Public Sub New(ByVal autoRefresh As Boolean, _
                    ByVal a_intervalSec As Integer, ByVal a_file_path As String)

        'フォームデザイナー上でフォントを設定した場合でも文字が正しく表示されるようにする設定
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        ' Must be assigned before InitResources, which copies it into TextFile.
        _file_path = a_file_path

        InitResources()

        txtInterval.MaxLength = INTERVAL_NUM

        Try
            ' Stored inverted on purpose; the Load handler flips it back, so the final state
            ' equals autoRefresh and CheckedChanged is sure to run.
            chkAutoRefresh.Checked = (Not autoRefresh)
        Catch ex As Exception
            chkAutoRefresh.Checked = True
        End Try

        txtInterval.Text = MIN_INTERVAL_SEC.ToString()

        Try
            ' Clamps out-of-range input, for example 0 becomes "1", 12000 becomes "9999", and 30
            ' stays "30".
            If a_intervalSec < MIN_INTERVAL_SEC Then
                txtInterval.Text = MIN_INTERVAL_SEC.ToString()
            ElseIf a_intervalSec > MAX_INTERVAL_SEC Then
                txtInterval.Text = MAX_INTERVAL_SEC.ToString()
            Else
                txtInterval.Text = a_intervalSec 
            End If
        Catch ex As Exception
            txtInterval.Text = MIN_INTERVAL_SEC.ToString()
        End Try

        ' Implicit string-to-Integer conversion, so IntervalSec starts with the clamped value even
        ' if the user cancels.
        IntervalSec = txtInterval.Text

    End Sub

    Private Sub DialogLayoutPictureSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The toggle raises CheckedChanged, which enables or disables the interval and file
        ' controls to match the restored state.
        chkAutoRefresh.Checked = (Not chkAutoRefresh.Checked)

    End Sub

    Private Function checkIntervalSecIsOK() As Boolean
        ' Only ASCII digits are allowed, so an empty box, signs, spaces and decimals all fail here
        ' before the conversion below.
        If (System.Text.RegularExpressions.Regex.IsMatch(txtInterval.Text, "^[0-9]+$") = False) Then
            Return False
        End If

        Dim temp As Integer = txtInterval.Text

        ' Rejects "0" or "0000", which pass the digit check; MaxLength already keeps typed values
        ' at or below 9999.
        If (temp < MIN_INTERVAL_SEC) Then Return False
        If (temp > MAX_INTERVAL_SEC) Then Return False

        IntervalSec = temp
        Return True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If Not checkIntervalSecIsOK() Then
            MsgBox(My.Resources.DialogLayoutPictureSetting_Res.Txt_IntervalCheckNGMsg1 & vbCrLf & _
                   My.Resources.DialogLayoutPictureSetting_Res.Txt_IntervalCheckNGMsg2, MsgBoxStyle.Exclamation)
            Return
        End If

        ' The file checks apply only when auto-refresh is on; with it off, any path text is
        ' accepted.
        If chkAutoRefresh.Checked Then

            Dim blResult As Boolean = False
            ' If File.Exists throws, blResult stays False and the file counts as present.
            Try
                If Not IO.File.Exists(TextFile.Text) Then
                    blResult = True
                End If
            Catch ex as exception

            End Try

            If blResult = True Then
                MsgBox(My.Resources.DialogLayoutPictureSetting_Res.Txt_FileNotExistsMsg1 & vbCrLf & _
                       My.Resources.DialogLayoutPictureSetting_Res.Txt_FileNotExistsMsg2, MsgBoxStyle.Exclamation)
                Return
            End If

            'GIFはアニメーション処理が不十分なため使用不可にする
            If String.Equals(System.IO.Path.GetExtension(Me.TextFile.Text), ".gif", StringComparison.CurrentCultureIgnoreCase) Then
                MsgBox(My.Resources.DialogLayoutPictureSetting_Res.Txt_FileGIFFormatMsg1 & vbCrLf & _
                       My.Resources.DialogLayoutPictureSetting_Res.Txt_FileGIFFormatMsg2, MsgBoxStyle.Exclamation)
                Return
            End If

        End If

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

    Private Sub chkAutoRefresh_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoRefresh.CheckedChanged

        ' Every control for the interval and the file follows the checkbox, so none can be edited
        ' while auto-refresh is off.
        Dim enable_flag As Boolean = IIf(chkAutoRefresh.Checked, True, False)

        lblInterval.Enabled = enable_flag
        txtInterval.Enabled = enable_flag
        lblSec.Enabled = enable_flag
        lblInfo.Enabled = enable_flag
        lblFile.Enabled = enable_flag
        TextFile.Enabled = enable_flag
        ButtonRefFile.Enabled = enable_flag

    End Sub

    Private Sub ButtonRefFile_Click(sender As Object, e As EventArgs) Handles ButtonRefFile.Click

        Dim dlgOpen As New OpenFileDialog()
        dlgOpen.CheckPathExists = True
        dlgOpen.Multiselect = False

        dlgOpen.FileName = TextFile.Text
        ' The "All files" entry allows other formats. Those are accepted below unless the
        ' extension is missing or is GIF.
        dlgOpen.Filter = "Image Files(*.BMP;*.JPG)|*.BMP;*.JPG|All files (*.*)|*.*"
        dlgOpen.RestoreDirectory = True
        dlgOpen.Title = My.Resources.DialogLayoutPictureSetting_Res.Txt_ImageFIleSelection

        Dim res = dlgOpen.ShowDialog()

        If res = System.Windows.Forms.DialogResult.OK Then
            Dim err_Desc As String = ""

            Dim ExtensionStr As String = System.IO.Path.GetExtension(dlgOpen.FileName)

            'GIFはアニメーション処理が不十分なため使用不可にする
            If String.IsNullOrEmpty(ExtensionStr) Then
                err_Desc = My.Resources.DialogLayoutPictureSetting_Res.Txt_NotImageFileMsg
            Else
                If String.Equals(ExtensionStr, ".gif", StringComparison.CurrentCultureIgnoreCase) Then
                    err_Desc = My.Resources.DialogLayoutPictureSetting_Res.Txt_FileGIFFormatMsg1
                End If
            End If

            If err_Desc = "" Then
                TextFile.Text = dlgOpen.FileName
            Else
                err_Desc = err_Desc & vbCrLf & My.Resources.DialogLayoutPictureSetting_Res.Txt_Respecifyfile
                MsgBox(err_Desc, MsgBoxStyle.Exclamation)
            End If
        End If

        ' Runs whether or not a file was chosen.
        dlgOpen.Dispose()

    End Sub

    Private Sub InitResources()
        Me.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_UpdatingImageSetting
        chkAutoRefresh.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_UpdatingImage
        lblInterval.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_UpdatingInterval
        lblSec.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_Sec
        ' The range text is filled from the same constants used for validation, so it stays in
        ' step with them.
        lblInfo.Text = String.Format( _
                My.Resources.DialogLayoutPictureSetting_Res.Txt_SettingRange, _
                MIN_INTERVAL_SEC.ToString(), _
                MAX_INTERVAL_SEC.ToString())
        lblFile.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_ImageFile
        ButtonRefFile.Text = My.Resources.DialogLayoutPictureSetting_Res.Txt_Ref
        TextFile.Text = _file_path
    End Sub

End Class
