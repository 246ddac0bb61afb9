' A user control that edits recording settings: what to do when the storage card fills up, whether
' to save CSV, and the alarm data area rate. Its properties read and write the radio buttons,
' check box and numeric box directly, so the controls themselves hold the state. The constructor
' sets scaling before the designer builds the controls, then the font, then the localized
' captions.
Imports Brilavel.SmartSite.Lib



Public Class Control2354Record


#Region "初期化処理"
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        DefaultFontSetting(Me)
        Call InitResources()
    End Sub
#End Region

#Region "プロパティ設定"
    ''' <summary>
    ''' CFの空き容量が足りなくなったときの動作
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MemoryFullStop() As Boolean
        Get
            ' Any state other than overwrite being checked, including neither radio checked, reads
            ' as stop (True).
            Return IIf(RadioOverWrite.Checked, False, True)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                '記録を停止
                RadioStop.Checked = True
            Else
                '記録を継続(古いファイルを削除)
                RadioOverWrite.Checked = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' CSVを記録する True 記録を行う False 記録を行わない
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CSVSave() As Boolean
        Get
            Return CheckCsvSave.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckCsvSave.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' アラームエリアの保存容量 0から100までの百分率
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AlarmAreaRate() As Integer
        Get
            ' The Decimal value is converted with Convert.ToInt32, which rounds a fraction to the
            ' nearest even integer, e.g. 2.5 gives 2.
            Return Convert.ToInt32(NumericUpDownAlarmAreaRate.Value)
        End Get
        Set(ByVal value As Integer)
            ' NumericUpDown throws ArgumentOutOfRangeException for a value outside its Minimum to
            ' Maximum range.
            NumericUpDownAlarmAreaRate.Value = value
        End Set
    End Property
    ''' <summary>
    ''' The getter reads only GroupMemory, and the setter keeps all three groups the same width.
    ''' </summary>
    Public Property FrameWidth() As Integer
        Get
            Return GroupMemory.Width
        End Get
        Set(ByVal value As Integer)
            GroupMemory.Width = value
            GroupCsvSave.Width = value
            GroupAlarmDataArea.Width = value
            ' The control stays 3 wider than the groups, e.g. a value of 400 gives groups 400 wide
            ' and the control 403.
            Me.Width = value + 3
        End Set
    End Property

#End Region

#Region "リソース設定"
    Private Sub InitResources()
        GroupMemory.Text = My.Resources.Control2354Record_Res.Res_Memory
        RadioStop.Text = My.Resources.Control2354Record_Res.Res_Stop
        GroupCsvSave.Text = My.Resources.Control2354Record_Res.Res_CsvFileFormat
        RadioOverWrite.Text = My.Resources.Control2354Record_Res.Res_RecContinue
        ' Two note resources are joined with a line break into one label.
        Label1.Text = My.Resources.Control2354Record_Res.Res_Note1 + vbNewLine + My.Resources.Control2354Record_Res.Res_Note2
        CheckCsvSave.Text = My.Resources.Control2354Record_Res.Res_CsvSave
        GroupAlarmDataArea.Text = My.Resources.Control2354Record_Res.Res_AlarmDataArea
        LabelAlarmDataArea.Text = My.Resources.Control2354Record_Res.Res_AlarmDataAreaRate
    End Sub
#End Region

End Class
