''' <summary>
''' コンボボックスへの項目設定 (LibFormとSmartSiteUtilityで共用)
''' </summary>
Public Module FormTool

    ''' <summary>
    ''' Adds the strings in ItemList order, after any items already in Com; existing items are not
    ''' cleared.
    ''' </summary>
    Public Sub ComItemSet(ByVal ItemList() As String, ByVal Com As ComboBox)
        For cnt As Integer = 0 To ItemList.GetUpperBound(0)
            Com.Items.Add(ItemList(cnt))
        Next
    End Sub

    Public Sub ComItemSet(ByVal ItemList() As String, ByVal Com As ComboBox, ByVal Value As Integer)
        For cnt As Integer = 0 To ItemList.GetUpperBound(0)
            Com.Items.Add(ItemList(cnt))
        Next
        ' The range check counts every item in Com, including earlier ones. With three items, a
        ' Value of 5 selects index 0.
        If (0 <= Value And Value <= Com.Items.Count - 1) Then
            Com.SelectedIndex = Value
        Else
            Com.SelectedIndex = 0
        End If
    End Sub

End Module
