Imports System.Reflection
Imports Brilavel.SmartSite.MainObject
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Mail settings of a 2353 with one send address, and a 2331 member dropped on the member list: the member's row
    ''' holds its address once, in the first of the address columns, and no cells beyond the columns.
    ''' </summary>
    <Fact>
    Public Sub MailMemberRowHoldsEachAddressOnce()
        Dim Before As String = Main.NewList("M")
        Main.Make2331Tree()
        Dim sm As ClassSystemManager = Main.System
        Try
            Using f As New FormMail(DirectCast(sm.GetAllComModule()(0), Class235x))
                f.Show()
                Main.Find(Of ListView)(f, "ListSendAdr").Items.Add("op@example.com")
                ' The member as ListViewMember_DragDrop hands it on.
                GetType(FormMail).GetMethod("AddMember", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {sm.GetAllMeasModule()(0).MeasMember(0)})

                Dim List As ListView = Main.Find(Of ListView)(f, "ListViewMember")
                Dim Cells As String() = List.Items(List.Items.Count - 1).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
                Assert.Equal(List.Columns.Count, Cells.Length)
                Assert.Equal("op@example.com", Cells(3))
                Assert.Single(Cells.Where(Function(c) c = "op@example.com"))
            End Using
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
