Imports GarlaRen
Imports TORTERIO.PlugInLib

''' <summary>The host's search through the registered project search; the project groups windows.</summary>
Public Class SearchGroupTests
    ''' <summary>Opens the host's search, empties the values a former search left, fills the named parameters as the user types them and returns the rows found (number:lead:CAD carer).</summary>
    Private Shared Function Search(ParamArray values As String()) As String
        Using w As New Host.SearchWindow(PlugInManager.Instance)
            w.Show()
            For Each r As DataGridViewRow In w.Parameters.Rows
                r.Cells(1).Value = ""
            Next
            ' Values come in caption/value pairs. Single throws when a caption is missing or
            ' appears twice, so a wrong parameter name fails the test.
            For i = 0 To values.Length - 1 Step 2
                Dim caption = values(i)
                w.Parameters.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = caption).Cells(1).Value = values(i + 1)
            Next
            w.SearchButton.PerformClick()
            Dim t = CType(w.Result.DataSource, DataTable)
            ' Rows are joined with "|". A search that finds nothing gives an empty string.
            Return String.Join("|", t.Rows.Cast(Of DataRow).Select(Function(r) $"{r("Projekt Nr.")}:{r("Bauprojektsleiter")}:{r("CAD-Projektbereuung")}"))
        End Using
    End Function

    <Fact>
    Public Sub HostSearchListsTheProjectsMatchingItsParameters()
        Using boxes As New MessageBoxes()
            OpenPMMain(100, "0000007")
            Assert.Equal("1000001:Bauleiter, Berta:Betreuer, Carl|1000002:Betreuer, Carl:Betreuer, Carl", Search("Wirtschaftskörper", "Rathaus"))
            Assert.Equal("1000001:Bauleiter, Berta:Betreuer, Carl", Search("Bauprojektsleiter", "$PNR$", "CAD-Projektbetreuung", "0000006", "Status", "FREI", "Baubeschreibung vorh.", "Nein"))
            ' Adding Offen = Ja to the first search leaves no project.
            Assert.Equal("", Search("Wirtschaftskörper", "Rathaus", "Offen", "Ja"))
            Assert.Empty(boxes.Shown)
        End Using
    End Sub

    <Theory>
    <InlineData(600, "0000006", "", "1000001|1000002")>
    <InlineData(700, "0000007", "", "1000001|1000003")>
    <InlineData(700, "0000005", "", "")>
    <InlineData(900, "0000005", "", "1000001|1000003")>
    <InlineData(900, "0000007", "", "")>
    <InlineData(500, "0000001", "100001", "1000001|1000002")>
    <InlineData(9999, "0000001", "", "")>
    Public Sub SearchListsOnlyWhatTheUsersLevelAllows(level As Integer, pnr As String, projects As String, expected As String)
        Using New MessageBoxes()
            OpenPMMain(level, pnr)
            ' The project list setting is only set for rows that give one.
            If projects <> "" Then TORTERIO.HostSettings.Values("Security.Projektmanagement.Projects") = projects
            ' Splitting an empty result gives a single empty string, which is filtered out. Only
            ' the number before the first colon is compared.
            Assert.Equal(expected, String.Join("|", Search().Split("|"c).Where(Function(s) s <> "").Select(Function(s) s.Split(":"c)(0))))
        End Using
    End Sub

    Private Shared Sub Drop(f As FProjektgruppen, project As String)
        ' First throws when no node in the source tree has that text.
        Dim node = TreeNodes(Find(Of TreeView)(f, "trv1").Nodes).First(Function(n) n.Text = project)
        ' Calls the drop handler directly with the node packed in a DataObject, as at the end of a
        ' move drag onto trvZuw.
        f.trvZuw_DragDrop(Find(Of TreeView)(f, "trvZuw"), New DragEventArgs(New DataObject(node), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
    End Sub

    Private Shared Function TreeNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Depth-first flattening, the same as in the report tests.
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(TreeNodes(n.Nodes)))
    End Function

    Private Shared Function Assigned(group As Integer) As String
        ' Project ids of the group in ascending order, joined with "|". A group with none gives an
        ' empty string.
        Return String.Join("|", Ds.RunQuery("select projektid from t_baup_projektgruppen_zuw where projektgruppenid=" & group & " order by projektid").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Function

    <Fact>
    Public Sub ProjectsDroppedOnTheChosenGroupAreSavedDiscardedAndRemoved()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim pm = OpenPMMain(100)
            pm.ContainerForm.MainMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Projektgruppen").PerformClick()
            Dim f = Application.OpenForms.OfType(Of FProjektgruppen).Single()
            Dim trvZuw = Find(Of TreeView)(f, "trvZuw")
            ' Group 1 is shown at first, with its project indented by one space beneath it.
            Assert.Equal({"Sanierungen", " Dachsanierung Rathaus"}, TreeText(trvZuw.Nodes))
            Find(Of ComboBox)(f, "cmbProjektgruppen").SelectedValue = 2
            Application.DoEvents()
            Drop(f, "Fenster Rathaus")
            Drop(f, "Turnhalle Schule")
            Assert.Equal({"Schulbau", " Fenster Rathaus", " Turnhalle Schule"}, TreeText(trvZuw.Nodes))
            Find(Of Button)(f, "cmdSave").PerformClick()
            ' Save writes both drops to group 2 and leaves group 1 as it was.
            Assert.Equal("2|3", Assigned(2))
            Assert.Equal("1", Assigned(1))
            trvZuw.SelectedNode = trvZuw.Nodes(0).Nodes(0)
            ' Removing through the context menu deletes the assignment in the database at once,
            ' without Save.
            trvZuw.ContextMenuStrip.Items("cmsDelZuweisung").PerformClick()
            Assert.Equal("3", Assigned(2))
            Assert.Equal({"Schulbau", " Turnhalle Schule"}, TreeText(trvZuw.Nodes))
            Drop(f, "Dachsanierung Rathaus")
            ' Discarding drops the unsaved drop, so the tree and the database stay as last saved.
            Find(Of Button)(f, "cmdVerwerfen").PerformClick()
            Assert.Equal({"Schulbau", " Turnhalle Schule"}, TreeText(trvZuw.Nodes))
            Assert.Equal("3", Assigned(2))
            ' The removed project is listed again in the source tree. Trim drops the indentation.
            Assert.Contains("Fenster Rathaus", TreeText(Find(Of TreeView)(f, "trv1").Nodes).Select(Function(t) t.Trim()))
            f.Close()
            ' Deletes the remaining assignment directly by its autoid.
            Assert.True(Dblayer.DeleteGruppenZuweisung(Ds, CInt(Ds.GetValue("select autoid from t_baup_projektgruppen_zuw where projektgruppenid=2"))))
            Assert.Equal("", Assigned(2))
        End Using
    End Sub

    ''' <summary>With unsaved drops another group cannot be chosen: the combo stays on the dropped-on group, which is the one saved.</summary>
    <Fact>
    Public Sub UnsavedDropsStayWithTheirGroupWhenAnotherIsChosen()
        Using boxes As New MessageBoxes()
            Dim pm = OpenPMMain(100)
            pm.ContainerForm.MainMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Projektgruppen").PerformClick()
            Dim f = Application.OpenForms.OfType(Of FProjektgruppen).Single()
            Dim cmb = Find(Of ComboBox)(f, "cmbProjektgruppen")
            cmb.SelectedValue = 2
            Application.DoEvents()
            Drop(f, "Fenster Rathaus")
            ' Switching groups with an unsaved drop is refused with a message, and the combo goes
            ' back to group 2.
            cmb.SelectedValue = 1
            Application.DoEvents()
            Assert.Equal({"Daten wurden noch nicht gespeichert."}, boxes.Shown)
            Assert.Equal(2, cmb.SelectedValue)
            Find(Of Button)(f, "cmdSave").PerformClick()
            ' The save stores the drop under group 2, the group it was dropped on.
            Assert.Equal("2", Assigned(2))
            Assert.Equal("1", Assigned(1))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GroupNamesAreAddedRenamedAndDeletedOnlyWhenUnassigned()
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes)
            ResetData(100)
            Using f As New FProjektgruppenEdit(Ds)
                f.Show()
                Application.DoEvents()
                Dim dg = Find(Of DataGridView)(f, "dgProjektgrp")
                ' Only the second Add, with a short name typed, creates a group, as the name list
                ' shows.
                Find(Of Button)(f, "cmdAdd").PerformClick()
                Find(Of TextBox)(f, "tbKurz").Text = "Neubauten"
                Find(Of Button)(f, "cmdAdd").PerformClick()
                Dim names = Function() String.Join("|", Ds.RunQuery("select projektgruppenname from t_baup_projektgruppen order by autoid").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                Assert.Equal("Sanierungen|Schulbau|Neubauten", names())
                ' The rename changes Schulbau, so grid row 2 holds Schulbau and the grid's order
                ' differs from the autoid order names() reads.
                dg.Rows(2).Cells("colProjektgruppenname").Value = "Schulen"
                Find(Of Button)(f, "cmdSave").PerformClick()
                Assert.Equal("Sanierungen|Schulen|Neubauten", names())
                Dim del = Sub(row As Integer) dg.GetType().GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dg, {New DataGridViewCellEventArgs(dg.Columns("colDelete").Index, row)})
                ' Row 1's group still has an assignment, so its delete is refused. Row 0 holds
                ' Neubauten, which is deleted.
                del(1)
                del(0)
                Assert.Equal("Sanierungen|Schulen", names())
                ' The delete questions starting with "Wollen" are filtered out. Only the result
                ' messages are compared, in order.
                Assert.Equal({"Speichern erfolgreich", "Es gibt noch eine Zuweisung " & vbNewLine & "Daten können nicht gelöscht werden", "Löschen erfolgreich "}, boxes.Shown.Where(Function(s) Not s.StartsWith("Wollen")).ToArray())
            End Using
        End Using
    End Sub
End Class
