''' <summary>
''' An optional from–to time-of-day window. The pickers can be used only while CheckUse is ticked.
''' </summary>
Public Class ControlTimeSpan
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 時刻情報を取得する
    ''' </summary>
    ''' <param name="fUse">使用時にTRUE</param>
    ''' <param name="tfrom">開始時刻</param>
    ''' <param name="tto">終了時刻</param>
    ''' <remarks></remarks>
    Public Sub GetTime(ByRef fUse As Boolean, ByRef tfrom As Date, ByRef tto As Date)
        ' Times are returned even when the box is unticked, so callers must honour fUse.
        fUse = CheckUse.Checked
        tfrom = ModuleValue.ToHMS(Me.TimeFrom.Value)
        tto = ModuleValue.ToHMS(Me.TimeTo.Value)
    End Sub
    ''' <summary>
    ''' 時刻情報を設定する
    ''' </summary>
    ''' <param name="fUse">使用時にTRUE</param>
    ''' <param name="tfrom">開始時刻</param>
    ''' <param name="tto">終了時刻</param>
    ''' <remarks></remarks>
    Public Sub SetTime(ByVal fUse As Boolean, ByVal tfrom As Date, ByVal tto As Date)
        Me.CheckUse.Checked = fUse
        ' A fixed date with the seconds dropped keeps only the HH:mm the picker shows.
        Me.TimeFrom.Value = New DateTime(2000, 1, 1, tfrom.Hour, tfrom.Minute, 0)
        Me.TimeTo.Value = New DateTime(2000, 1, 1, tto.Hour, tto.Minute, 0)
    End Sub
    ''' <summary>
    ''' チェック変更後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckUse.CheckedChanged
        Dim fUse As Boolean = Me.CheckUse.Checked

        ' Only enablement follows the box. Values are kept while the pickers are disabled.
        Me.TimeFrom.Enabled = fUse
        Me.TimeTo.Enabled = fUse
        Me.LabelTo.Enabled = fUse
    End Sub
End Class
