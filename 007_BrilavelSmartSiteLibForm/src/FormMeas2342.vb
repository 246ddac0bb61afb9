' Edits the settings of an eight-channel measurement module. The constructor loads the record, the
' settings and the member array from the module, then builds one tab for each channel, each
' holding a channel control, followed by the alarm tab. On load, the channel controls are filled
' and tab changes are watched. Saving validates every control, writes each one back into the
' shared setting and member arrays, and then passes them to the module.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Public Class FormMeas2342

    Private MeasModule As Class2342
    Private Setting2342 As Module2342.ClassSetting2342
    Private Record As H2300.ClassRecord
    Private Member As ModuleMeasMember.ClassMeasMemberSetting()

    ''' <summary>
    ''' An upper bound of 7 gives eight tabs, indexes 0 to 7, labelled CH1 to CH8; Setting2342.CH
    ''' and Member are read with the same index, so they need at least eight entries.
    ''' </summary>
    Private Tab2342CH(7) As TabPage
    Private Control2342(7) As Control2342CH

    Public Sub New(ByVal a_MeasModule As Class2342, ByVal a_InMapEditor As Boolean)
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)
        MeasModule = a_MeasModule
        InMapEditor = a_InMapEditor
        MeasModule.GetSetting(Record, Setting2342, Member)
        Me.TabSet.SuspendLayout()
        Me.TabSet.TabPages.Clear()
        For i = 0 To Tab2342CH.GetUpperBound(0)
            Tab2342CH(i) = New Windows.Forms.TabPage("CH" & (i + 1).ToString)
            Control2342(i) = New Control2342CH
            Tab2342CH(i).Size = New Drawing.Size(535, 415)
            Tab2342CH(i).Controls.Add(Control2342(i))
            Control2342(i).Location = New Drawing.Point(0, 0)
            Me.TabSet.TabPages.Add(Tab2342CH(i))
        Next
        ' The alarm tab is added after the channel tabs, so it becomes the ninth tab.
        Me.TabSet.TabPages.Add(TabPcAlarm)
        Me.TabSet.ResumeLayout()
    End Sub

    Private Sub FormMeas2342_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCommonSetting(MeasModule, Member, Record)
        LoadSetting()
        AddHandler TabSet.Deselecting, AddressOf TabSet_Deselecting
    End Sub

    Private Sub LoadSetting()
        For i = 0 To Control2342.GetUpperBound(0)
            Control2342(i).LoadSetting(MeasModule, Setting2342.CH(i), Member(i), i, DirectCast(MeasModule, ClassMeasModule).IsRecording())
            AddHandler Control2342(i).ChEnabledChanged, AddressOf ChEnabledChanged
        Next
    End Sub

    Protected Overrides Function CheckSetting() As Boolean
        For i = 0 To Control2342.GetUpperBound(0)
            If Control2342(i).CheckSetting = False Then Return False
        Next
        Return True
    End Function

    Protected Overrides Function SaveSetting() As Boolean
        Setting2342.Comment = TextComment.Text
        For i = 0 To Control2342.GetUpperBound(0)
            Control2342(i).SaveSetting(Setting2342.CH(i), Member(i))
        Next
        Setting2342.LogicLogger = False
        ' The module ID is the combo index plus one, so the first entry (index 0) sends ID 1.
        MeasModule.SetSetting(Record, Setting2342, Member, ComModuleID.SelectedIndex + 1)
        Return True
    End Function

    ''' <summary>
    ''' Finds the sending control by reference and copies its enabled flag into the member entry
    ''' with the same index.
    ''' </summary>
    Private Sub ChEnabledChanged(ByVal sender As Brilavel.SmartSite.LibForm.Control2342CH, ByVal ChEnabled As Boolean)
        For i = 0 To Control2342.GetUpperBound(0)
            If sender Is Control2342(i) Then
                Member(i).Enabled = ChEnabled
                Exit Sub
            End If
        Next
    End Sub

    Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        For i = 0 To Tab2342CH.GetUpperBound(0)
            If e.TabPage Is Tab2342CH(i) Then
                ' A failed check cancels the tab change, so the user stays on the invalid channel.
                If Control2342(i).CheckSetting = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A disabled channel leaves without copying its comment.
                If Member(i).Enabled = False Then Exit For
                CHSet(i).Comment = Control2342(i).Comment
                Exit Sub
            End If
        Next
    End Sub

End Class
