Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' The 30-minute demand values dialog: OK with an emptied value cell asks for a value and keeps the list.
    ''' </summary>
    <Fact>
    Public Sub DemandValuesDialogAsksForAValueWhenACellIsEmptied()
        Dim Values As New List(Of Integer)(Enumerable.Repeat(100, 48))
        Using d As New DialogDemand48Value(Values, 100)
            d.Show()
            Dim Grid As DataGridView = Main.Find(Of DataGridView)(d, "DataGridView1")
            Grid.Rows(0).Cells(1).Value = 50
            Grid.Rows(1).Cells(1).Value = DBNull.Value          ' what the grid stores for a cleared cell
            Main.Messages.Clear()
            Main.Find(Of Button)(d, "OK_Button").PerformClick()
            Main.Pump(Function() Main.Messages.Count > 0)
            Assert.Single(Main.Messages)
            Assert.Equal(DialogResult.None, d.DialogResult)
            Assert.All(Values, Sub(v) Assert.Equal(100, v))
        End Using
    End Sub

End Class
