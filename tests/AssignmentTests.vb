Imports System.Reflection
Imports GarlaRen
Imports TORTERIO.BLL

''' <summary>J24–J27: a project's assignments, each opened from its node below "Dachsanierung Rathaus".</summary>
Public Class AssignmentTests
    Private Shared pm As PMMain

    Private Shared Function OpenNode(Of T As Control)(text As String) As T
        pm = OpenPMMain(100)
        Dim tree = Find(Of TreeView)(pm, "trv1")
        tree.SelectedNode = tree.Nodes(0).Nodes(0).Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = text)
        Application.DoEvents()
        Return pm.Controls.Find(GetType(T).Name, True).Cast(Of T).Single()
    End Function

    ''' <summary>A click on a cell, as the grid reports it.</summary>
    Private Shared Sub ClickCell(dg As DataGridView, col As String, row As Integer)
        Dim e As New DataGridViewCellEventArgs(dg.Columns(col).Index, row)
        For Each m In {"OnCellClick", "OnCellContentClick"}
            GetType(DataGridView).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {e})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next modal window with this title.</summary>
    Private Shared Sub WhenOpen(title As String, answer As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.Text = title)
                               If f Is Nothing Then Return
                               t.Stop() : t.Dispose()
                               answer(f)
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Choose(title As String, column As String, value As String)
        WhenOpen(title, Sub(f)
                            Dim c = DirectCast(f, HostChooser)
                            c.Grid.ClearSelection()
                            c.Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) DirectCast(r.DataBoundItem, DataRowView)(column).ToString() = value).Selected = True
                            c.OkButton.PerformClick()
                        End Sub)
    End Sub

    Private Shared Function Column(dg As DataGridView, name As String) As String()
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray()
    End Function

    <Fact>
    Public Sub GraphicElementsSelectedInTheHostAreAssignedOnceAndRemoved()
        Using New MessageBoxes(DialogResult.Yes)
            Dim uc = OpenNode(Of ucZuweisungRKVIDs)("Zuweisung Grafische Elemente")
            Dim dg = Find(Of DataGridView)(uc, "dgZuweisungen")
            pm.SelectedGraphElementsChanged(New TORTERIOCollections.TORTERIOHashArrayList From {{"100001001001", Nothing}, {"100001001002", Nothing}})
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            pm.SelectedGraphElementsChanged(New TORTERIOCollections.TORTERIOHashArrayList From {{"100001001002", Nothing}, {"100001002001", Nothing}})
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            Assert.Equal({"100001001001", "100001001002", "100001002001"}, Column(dg, "colRKVID"))
            ClickCell(dg, "colDelete", 0)
            Assert.Equal({"100001001002", "100001002001"}, Column(dg, "colRKVID"))
            Assert.Equal("1", Ds.GetValue("select min(cruid) from t_baup_zuweisungen_rkvids where projektid=1"))
        End Using
    End Sub

    <Fact>
    Public Sub CompaniesAreAssignedShowTheirContactsAndAreRemoved()
        Using New MessageBoxes(DialogResult.Yes)
            Dim uc = OpenNode(Of ucFirmenzuweisung)("beteiligte Firmen")
            Dim dg = Find(Of DataGridView)(uc, "dgZuweisungen")
            Choose("Firma auswählen", "firma", "Fensterbau Huber")
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            Assert.Equal({"Dachbau Meier GmbH", "Fensterbau Huber"}, Column(dg, "colFirma"))
            ClickCell(dg, "colFirma", 0)
            Assert.Equal({"Kurz, Klara", "Meier, Max"}, Column(Find(Of DataGridView)(uc, "dgAnsprechpartner"), "colAnsprechperson"))
            ClickCell(dg, "colDelete", 0)
            Assert.Equal({"Fensterbau Huber"}, Column(dg, "colFirma"))
        End Using
    End Sub
End Class
