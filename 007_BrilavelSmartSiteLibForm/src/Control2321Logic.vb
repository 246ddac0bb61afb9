Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2321

''' <summary>
''' Logic trigger of one 2321 channel: AND/OR of the four logic inputs, each 1, 0 or X (not used).
''' </summary>
Public Class Control2321Logic

    ''' <summary>
    ''' The four combos are built in code; element i edits ArrayPattern(i).
    ''' </summary>
    Private ComboPattern(3) As ComboBox

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        ' Index 0 is OR and index 1 is AND, matching fAnd False and True in LoadSetting and
        ' SaveSetting.
        ComboAndOr.Items.AddRange(New String() {"OR", "AND"})
        For i As Integer = 0 To ComboPattern.GetUpperBound(0)
            ComboPattern(i) = New ComboBox
            With ComboPattern(i)
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' Same order as Enum2321LogicPattern: p1, p0, pX.
                .Items.AddRange(New String() {"1", "0", "X"})
                .Size = New Size(44, 20)
                ' The combos are spaced 68 px apart from x = 110, giving x = 110, 178, 246 and
                ' 314.
                .Location = New Point(110 + i * 68, 0)
            End With
            Me.Controls.Add(ComboPattern(i))
        Next
    End Sub

    Public Sub LoadSetting(ByVal Logic As ClassSetting2321.StructTriggerLogic, ByVal CHName As String)
        LabelCH.Text = CHName
        ComboAndOr.SelectedIndex = CInt(IIf(Logic.fAnd, 1, 0))
        Dim ptn() As Enum2321LogicPattern = Logic.ArrayPattern
        For i As Integer = 0 To ComboPattern.GetUpperBound(0)
            ' ArrayPattern must hold at least four values, and each value is used directly as the
            ' combo index.
            ComboPattern(i).SelectedIndex = ptn(i)
        Next
    End Sub

    ''' <summary>A logic trigger needs at least one input set to 1 or 0.</summary>
    Public Function CheckSetting() As Boolean
        For i As Integer = 0 To ComboPattern.GetUpperBound(0)
            ' Returns on the first input set to 1 or 0. For example, X, X, 0, X passes, while all
            ' X fails and focuses the first combo.
            If ComboPattern(i).SelectedIndex <> -1 AndAlso ComboPattern(i).SelectedIndex <> Enum2321LogicPattern.pX Then Return True
        Next
        ComboPattern(0).Focus()
        MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Logic & ": 1 / 0", MsgBoxStyle.Exclamation)
        Return False
    End Function

    Public Sub SaveSetting(ByRef Logic As ClassSetting2321.StructTriggerLogic)
        Logic.fAnd = (ComboAndOr.SelectedIndex = 1)
        Dim ptn(ComboPattern.GetUpperBound(0)) As Enum2321LogicPattern
        For i As Integer = 0 To ComboPattern.GetUpperBound(0)
            ' An unselected combo (-1) is saved as 0, the first pattern (p1).
            ptn(i) = CType(Math.Max(0, ComboPattern(i).SelectedIndex), Enum2321LogicPattern)
        Next
        Logic.ArrayPattern = ptn
    End Sub

End Class
