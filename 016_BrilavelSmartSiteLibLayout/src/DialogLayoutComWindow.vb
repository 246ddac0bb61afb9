' Dialog for choosing a communication target module, a command string, a cycle value and
' column-header visibility. The constructor builds the module list from the system manager and
' loads the passed-in values into the controls. After the dialog closes, the caller reads the
' choices back through the read-only properties.
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.Lib

Friend Class DialogLayoutComWindow

#Region "プロパティ"
    Public ReadOnly Property Command As String
        Get
            Return TextCommand.Text
        End Get
    End Property

    Public ReadOnly Property SelectedModule As IModule
        Get
            Dim idx As Integer = ComboModule.SelectedIndex
            ' The combo's DataSource is ModuleList, so a combo index maps directly to a list
            ' index; -1 means nothing is selected.
            If idx = -1 Then Return Nothing Else Return ModuleList.Item(idx)
        End Get
    End Property

    Public ReadOnly Property Cycle As Integer
        Get
            Return NumCycle.Value
        End Get
    End Property

    Public ReadOnly Property ColumnHeaderVisible As Boolean
        Get
            Return CheckHeader.Checked
        End Get
    End Property


    ''' <summary>
    ''' Its order is the combo's display order and sets the indexes used by SelectedModule.
    ''' </summary>
    Dim ModuleList As New List(Of IModule)

#End Region

#Region "コンストラクタ"
    Public Sub New(SysManager As Brilavel.SmartSite.MainObject.ClassSystemManager, Obj As IModule, Command As String, Cycle As Integer, HeaderVisible As Boolean)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        Me.InitResource()

        'コンボボックスに通信対象とするアイテムを設定する
        Dim mc As MainObject.ClassComModule
        For Each mc In SysManager.GetAllComModule
            ' A communication module is selectable only if it is a Class235x, but every
            ' communication module's measurement modules are added right after it. For example, a
            ' Class235x A with m1 and m2 gives A, m1, m2; another module type B with m3 adds only
            ' m3.
            If TypeOf mc Is MainObject.Class235x Then ModuleList.Add(mc)
            Dim mm As MainObject.ClassMeasModule
            For Each mm In mc.GetAllMeasModule
                ModuleList.Add(mm)
            Next
        Next
        Me.ComboModule.DisplayMember = "FullName"
        Me.ComboModule.DataSource = ModuleList
        ' If Obj is not in the list, IndexOf gives -1 and the combo stays unselected.
        Me.ComboModule.SelectedIndex = ModuleList.IndexOf(Obj)

        Me.TextCommand.Text = Command
        Me.CheckHeader.Checked = HeaderVisible
        ' Setting NumericUpDown.Value outside Minimum to Maximum throws, so a bad stored Cycle
        ' falls back to Minimum.
        Try
            Me.NumCycle.Value = Cycle
        Catch ex As Exception
            Me.NumCycle.Value = Me.NumCycle.Minimum
        End Try
    End Sub
#End Region

#Region "イベントハンドラ"
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "内部操作"
    ''' <summary>
    ''' Runs after InitializeComponent, replacing the designer's texts with resource strings.
    ''' </summary>
    Private Sub InitResource()
        Me.Text = My.Resources.Res_DialogLayoutComWindow.Res_Title
        Me.Label2.Text = My.Resources.Res_DialogLayoutComWindow.Res_LabelInfo
        Me.LabelModule.Text = My.Resources.Res_DialogLayoutComWindow.Res_LabelModule
        Me.LabelCommand.Text = My.Resources.Res_DialogLayoutComWindow.Res_LabelCommand
        Me.LabelCycle.Text = My.Resources.Res_DialogLayoutComWindow.Res_LabelCycle
        Me.CheckHeader.Text = My.Resources.Res_DialogLayoutComWindow.Res_LabelHeader
        Me.OK_Button.Text = My.Resources.Res_DialogLayoutComWindow.Res_ButOK
        Me.Cancel_Button.Text = My.Resources.Res_DialogLayoutComWindow.Res_ButCancel

    End Sub
#End Region
End Class
