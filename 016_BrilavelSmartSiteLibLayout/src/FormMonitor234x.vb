' Lays out the displayed members of a measurement module in a grid of eight positions per row,
' leaving out empty rows and empty positions. EntryDispMember first maps each DispMember slot to a
' MeasMember. InitMoniPoint then reads CHEnabled, one flag per DispMember slot, to size
' MoniPoint(row, column) and Moni and to create a monitor for each enabled slot, with GetRowIndex
' giving the column. IsAllLogic changes the header height, the right width and the first fore
' colour when every member is a logic value.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Partial Public Class FormMonitor234x
    Inherits FormMonitor

    Public Sub New(LayoutManager As ClassLayoutManager, Meas As ClassMeasModule, LayoutData As MonitorSave)
        MyBase.New(LayoutManager, Meas, LayoutData)
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() の呼び出しの後で初期化を追加します。

        Me.Size_Max.Enabled = False
        Me.Size_Mdl.Enabled = False
        Me.MenuGraph.Visible = False

    End Sub

    Protected Overrides Sub Init()
        MyBase.Init()
        If IsAllLogic() Then
            ForeColors(0) = System.Drawing.Color.Blue
        End If
    End Sub
    ''' <summary>
    ''' Number of DispMember slots per grid row; InitMoniPoint and GetRowIndex split slot indexes by
    ''' it.
    ''' </summary>
    Protected Overrides ReadOnly Property LENGTH As Integer
        Get
            Return 8
        End Get
    End Property


    Protected Overrides Sub EntryDispMember()
        ' Slots 0 to 7 take members 0 to 7 directly. Later slots come in blocks of eight, and
        ' block b (1 to 4) takes member 8 + position*4 + (b-1), so each position owns four
        ' consecutive members; any slot past the fourth block also uses offset 3. Example: slot 19
        ' is block 2, position 3, which gives member 21.
        Dim mms As ClassMeasMember() = MeasModule.MeasMember
        For index As Integer = 0 To DispMember.GetUpperBound(0)
            Dim measIndex = index Mod 8
            Select Case index
                Case < 8
                    DispMember(index) = mms(index)
                Case < 8 * 2
                    DispMember(index) = mms(8 + measIndex * 4)
                Case < 8 * 3
                    DispMember(index) = mms(8 + measIndex * 4 + 1)
                Case < 8 * 4
                    DispMember(index) = mms(8 + measIndex * 4 + 2)
                Case Else
                    DispMember(index) = mms(8 + measIndex * 4 + 3)
            End Select
        Next
    End Sub

    Protected Overrides Sub InitMoniPoint()

        Dim NumOfRow As Integer = 0
        ' Rows counts the enabled slots in each block of eight; a block with none gets no grid
        ' row.
        Dim Rows(Me.DispMember.GetLength(0) \ LENGTH - 1) As Integer
        Dim Cols, Rows2 As Integer
        For column As Integer = 0 To Me.CHEnabled.GetUpperBound(0)
            If Me.CHEnabled(column) = 1 Then
                Rows(column \ LENGTH) += 1
            End If
        Next

        For i As Integer = 0 To Rows.GetUpperBound(0)
            If Rows(i) > 0 Then
                NumOfRow += 1
            End If
        Next

        ' Cols counts the positions 0 to 7 that are enabled in at least one block, so a position
        ' that is off in every block takes no column.
        Cols = 0
        For item = 0 To LENGTH - 1
            For CH = 0 To Me.DispMember.GetLength(0) \ LENGTH - 1
                If Me.CHEnabled(item + CH * LENGTH) = 1 Then
                    Cols += 1
                    Exit For
                End If
            Next
        Next

        ' Here the first MoniPoint index is the row and the second is the column.
        ReDim MoniPoint(NumOfRow - 1, Cols - 1)

        For i As Integer = 0 To Me.MoniPoint.GetUpperBound(0)
            For j As Integer = 0 To Me.MoniPoint.GetUpperBound(1)
                Me.MoniPoint(i, j) = -1 ' 初期化＝表示無し
            Next
        Next

        Rows2 = 0
        For column As Integer = 0 To Me.CHEnabled.GetUpperBound(0)
            If Me.CHEnabled(column) = 1 Then
                Rows2 += 1
            End If
        Next

        ' Moni holds exactly one entry per enabled slot, filled in slot order.
        ReDim Me.Moni(Rows2 - 1)

        '表示位置と測定項目を組み合わせ
        Rows2 = 0
        For index As Integer = 0 To Me.DispMember.GetUpperBound(0)
            If Me.CHEnabled(index) = 1 Then
                ' The row is the block index minus the empty blocks before it. Example: with block
                ' 1 empty, slot 17 goes to row 1, and to column 1 if position 0 is used in any
                ' block.
                Dim rowBefore = GetRowIndex(index)
                Dim RowIndex As Integer = index \ LENGTH
                For j = RowIndex - 1 To 0 Step -1
                    If Rows(j) = 0 Then RowIndex -= 1
                Next
                Me.MoniPoint(RowIndex, rowBefore) = Rows2
                Me.Moni(Rows2) = Me.CreateMemberMonitor(Me.DispMember(index), rowBefore)
                Rows2 += 1
            End If
        Next

    End Sub

    Private Function GetRowIndex(DispMemberIndex As Integer) As Integer
        ' Returns the grid column of a slot: the number of positions below its own that are
        ' enabled in at least one block.
        Dim measIndex As Integer = DispMemberIndex Mod LENGTH
        Dim rowIndex As Integer = 0
        For j = 0 To measIndex - 1
            For i = 0 To Me.DispMember.GetLength(0) \ LENGTH - 1
                If Me.CHEnabled(j + i * LENGTH) = 1 Then
                    rowIndex += 1
                    Exit For
                End If
            Next
        Next
        Return rowIndex
    End Function

    '接続と相電圧だけのとき、Trueを返します。
    Private Function IsAllLogic() As Boolean
        ' Also returns True when DispMember has no entries.
        For Each dm As ClassMeasMember In DispMember
            If dm.IsLogic = False Then Return False
        Next
        Return True
    End Function

    Protected Overrides Function HeaderHeight() As Integer
        ' A module whose members are all logic values uses a 40-pixel header (none in MINIMUM) and
        ' no right-hand width.
        If IsAllLogic() Then
            Select Case NowMoniSize
                Case MonitorSize.MINIMUM
                    Return 0
                Case Else
                    Return 40
            End Select
        Else
            Return MyBase.HeaderHeight()
        End If
    End Function


    Protected Overrides Function RightWidth() As Integer
        If IsAllLogic() Then
            Return 0
        Else
            Return MyBase.RightWidth()
        End If
    End Function


End Class
