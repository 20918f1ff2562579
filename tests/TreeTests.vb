Imports GarlaRen

''' <summary>The project tree's overview, drag and drop, import, navigation by session value and opening files.</summary>
Public Class TreeTests
    ''' <summary>Raises a control's event as the control itself does (its protected On… method).</summary>
    Private Shared Sub Raise(ctrl As Control, method As String, e As EventArgs)
        ' The protected On… method is looked up on the control's runtime type with NonPublic and
        ' Instance and invoked. DoEvents then processes queued messages before the test checks the
        ' outcome.
        ctrl.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctrl, {e})
        Application.DoEvents()
    End Sub

    Private Shared Function Node(tree As TreeView, text As String) As TreeNode
        ' Returns the first match in depth-first pre-order, so with duplicate texts the higher or
        ' earlier node wins. First throws when no node has the text.
        Return All(tree.Nodes).First(Function(n) n.Text = text)
    End Function

    Private Shared Function All(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Walks the Nodes collections recursively, each node followed by its descendants.
        ' Collapsed and scrolled-away nodes are therefore found as well.
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(All(n.Nodes)))
    End Function

    Private Shared Function Grid(pm As PMMain) As DataGridView
        ' The grid is searched only in Panel2 of splMain, where the selected node's view sits. It
        ' must be fetched again after the view is replaced, as the overview test does.
        Return Find(Of DataGridView)(Find(Of SplitContainer)(pm, "splMain").Panel2, "dgStamm")
    End Function

    Private Shared Function Shown(pm As PMMain) As Control
        ' Panel2's first control is taken as the current view. Tests keep the instance so they can
        ' check IsDisposed or Same to learn whether it was replaced.
        Return Find(Of SplitContainer)(pm, "splMain").Panel2.Controls(0)
    End Function

    <Fact>
    Public Sub OverviewListsProjectsBelowNodeFiltersAndOpensProject()
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            tree.SelectedNode = Node(tree, "Land")
            Application.DoEvents()
            Dim dg = Grid(pm)
            ' Selecting the root "Land" lists every project below it, three in the example data.
            Assert.Equal({"Dachsanierung Rathaus", "Fenster Rathaus", "Turnhalle Schule"}, dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colProjektname").Value.ToString()).ToArray())
            Assert.Equal({"100", "1", "1"}, dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colStatusSortierung").Value.ToString()).ToArray())
            ' Typing in the filter narrows the grid to one row and stores the text in the shared
            ' PMMain.pSuchparameter, which outlives the view.
            Find(Of TextBox)(Shown(pm), "txtFilter").Text = "Fenster"
            Application.DoEvents()
            Assert.Equal(1, dg.Rows.Count)
            Assert.Equal("Fenster", PMMain.pSuchparameter)
            ' The filtered view is kept so the next assertion can show that selecting another node
            ' disposes it.
            Dim before = Shown(pm)
            tree.SelectedNode = Node(tree, "Rathaus Nord")
            Application.DoEvents()
            Assert.True(before.IsDisposed)
            dg = Grid(pm)
            before = Shown(pm)
            Dim filter = Find(Of TextBox)(Shown(pm), "txtFilter")
            ' The new view's filter box starts with the shared value, so the filter carries over
            ' between nodes.
            Assert.Equal("Fenster", filter.Text)
            filter.Text = ""
            ' Clearing the box clears the shared value at once, with no DoEvents needed.
            Assert.Equal("", PMMain.pSuchparameter)
            ' With the filter cleared, row 1 of Rathaus Nord's overview is "Fenster Rathaus". Its
            ' content click selects that project in the tree and replaces the overview with
            ' ucBaubeschreibung.
            Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns("colProjektname").Index, 1))
            Assert.Equal("Fenster Rathaus", tree.SelectedNode.Text)
            Assert.IsType(Of ucBaubeschreibung)(Shown(pm))
            Assert.True(before.IsDisposed)
        End Using
    End Sub

    <Theory>
    <InlineData("0000005", "Dachsanierung Rathaus|Turnhalle Schule")>
    <InlineData("0000007", "")>
    Public Sub OverviewOfADepartmentHeadHasTheProjectsOfTheirSiteManagers(pnr As String, projects As String)
        Using boxes As New MessageBoxes()
            ResetData(900, pnr)
            ' Calls the data layer directly with an empty filter, level 900 and the personnel
            ' number, so no form is involved.
            Dim dt = Dblayer.GetKnotenuebersichtLevel0(Ds, "", 900, pnr)
            ' No message box may appear during the query, including for "0000007", whose result
            ' has no rows.
            Assert.Empty(boxes.Shown)
            ' String.Join over no rows yields "", which matches the empty InlineData row.
            Assert.Equal(projects, String.Join("|", dt.Rows.Cast(Of DataRow).Select(Function(r) r("projektname"))))
        End Using
    End Sub

    ''' <summary>Drags a node of the unassigned list over the target node and drops it there, as the mouse does.</summary>
    Private Shared Sub Drop(pm As PMMain, dragged As String, target As TreeNode)
        Dim tree = Find(Of TreeView)(pm, "trv1")
        Dim item = Node(Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte"), dragged)
        ' EnsureVisible and DoEvents come before reading Bounds, so the point lies on the node as
        ' currently laid out.
        target.EnsureVisible()
        Application.DoEvents()
        ' The point is 5 pixels in from the node's left edge at its vertical middle. It is
        ' converted to screen coordinates because DragEventArgs carries screen coordinates.
        Dim p = tree.PointToScreen(New Drawing.Point(target.Bounds.X + 5, target.Bounds.Y + target.Bounds.Height \ 2))
        For Each m In {"OnDragEnter", "OnDragOver", "OnDragDrop"}
            ' Enter, Over and Drop are raised in the order a real drag produces them. Key state 1
            ' is the left mouse button, and the DataObject carries the TreeNode from the
            ' unassigned list.
            Raise(tree, m, New DragEventArgs(New DataObject(item), 1, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move))
        Next
    End Sub

    <Fact>
    Public Sub CheckingANodeSelectsTheProjectsBelowItForTheReports()
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            Node(tree, "Region Nord").Checked = True
            Application.DoEvents()
            ' Checking the region selects the three project numbers below it. They are sorted
            ' because the collection's order is not asserted.
            Assert.Equal({"1000001", "1000002", "1000003"}, PMMain.SelectedProjekts.OrderBy(Function(t) t).ToArray())
            Node(tree, "Rathaus Nord").Checked = False
            Application.DoEvents()
            ' Unchecking Rathaus Nord removes its two projects and leaves Schule Süd's single
            ' project.
            Assert.Equal({"1000003"}, PMMain.SelectedProjekts.ToArray())
            Node(tree, "Region Nord").Checked = False
            Application.DoEvents()
            Assert.Empty(PMMain.SelectedProjekts)
        End Using
    End Sub

    <Fact>
    Public Sub DroppingUnassignedProjectOnPropertyAssignsAndSelectsIt()
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            ' Rathaus Nord is expanded here, and the drop on it succeeds. The invalid-drop theory
            ' below keeps it collapsed.
            Node(tree, "Rathaus Nord").Expand()
            Drop(pm, "Parkplatz Bauhof", Node(tree, "Rathaus Nord"))
            ' The database row of project 2000001 now carries rkv_id "100001".
            Assert.Equal("100001", Ds.RunQuery("select rkv_id from t_baup_projektdaten where projektnr='2000001'").Rows(0)(0))
            Assert.Equal("Parkplatz Bauhof", tree.SelectedNode.Text)
            Assert.Equal("Rathaus Nord", tree.SelectedNode.Parent.Text)
            ' The dropped project leaves the unassigned list, so only the other one remains.
            Assert.Equal({"Heizung Schule"}, Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        End Using
    End Sub

    <Theory>
    <InlineData("Rathaus Nord")>
    <InlineData("Region Nord")>
    <InlineData("Fenster Rathaus")>
    Public Sub DropOnInvalidNodeChangesNothing(target As String)
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            ' Collapse(False) also collapses every descendant. Only Region Nord and Schule Süd are
            ' then reopened, so Rathaus Nord is collapsed and Fenster Rathaus is hidden until Drop
            ' calls EnsureVisible.
            Node(tree, "Region Nord").Collapse(False)
            Node(tree, "Region Nord").Expand()
            Node(tree, "Schule Süd").Expand()
            Drop(pm, "Parkplatz Bauhof", Node(tree, target))
            ' 4L because PostgreSQL's count(*) is a bigint and arrives as a Long, which
            ' Assert.Equal compares by type as well as value.
            Assert.Equal(4L, Ds.RunQuery("select count(*) from t_baup_projektdaten").Rows(0)(0))
            ' Both unassigned projects are still listed after the refused drop.
            Assert.Equal(2, Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte").Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PropertyOnLevelThreeShowsProjectDataAndTakesDrops()
        Using boxes As New MessageBoxes()
            ResetData(100)
            ' Rows are inserted after ResetData and before ShowPMMain so the tree loads them.
            ' Bauhof Ost is a level-3 node holding one assigned project.
            Ds.ExcecuteNonQuery("insert into fmsproject values (3, 2, 31, 'Bezirk Ost', '6', '000002'), (14, 3, 2, 'Bauhof Ost', '7', '100004');" &
                                "insert into t_baup_projektdaten (projektnr, projektname, rkv_id) values ('2000001', 'Parkplatz Bauhof', '100004')")
            Dim pm = ShowPMMain()
            Dim tree = Find(Of TreeView)(pm, "trv1")
            tree.SelectedNode = Node(tree, "Bauhof Ost")
            Application.DoEvents()
            Dim dg = Grid(pm)
            ' This property's view shows the grid with a colName column and its single project.
            Assert.Equal({"Parkplatz Bauhof"}, dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colName").Value.ToString()).ToArray())
            ' A click on the name column's header opens nothing and shows no error: .NET's grid raises CellContentClick
            ' with row -1 for it (Mono's grid raises none), so the plug-in's handler is called as .NET calls it.
            GetType(ucStammdaten).GetMethod("dgStamm_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Shown(pm), {dg, New DataGridViewCellEventArgs(dg.Columns("colName").Index, -1)})
            Application.DoEvents()
            Assert.Empty(boxes.Shown)
            ' Same grid instance: the header click left the view in place.
            Assert.Same(dg, Grid(pm))
            ' Row 0's content click selects the project node, as in the overview.
            Raise(dg, "OnCellContentClick", New DataGridViewCellEventArgs(dg.Columns("colName").Index, 0))
            Assert.Equal("Parkplatz Bauhof", tree.SelectedNode.Text)
            Drop(pm, "Heizung Schule", Node(tree, "Bauhof Ost"))
            ' Heizung Schule (2000002) gets "100004", the last value of the Bauhof Ost row
            ' inserted above.
            Assert.Equal("100004", Ds.RunQuery("select rkv_id from t_baup_projektdaten where projektnr='2000002'").Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub ImportAssignsSapProjectsToPropertiesBySapNumber()
        Using boxes As New MessageBoxes()
            Dim pm = OpenPMMain(100)
            ' Level 100 enables the import button, so PerformClick raises its Click.
            Find(Of Button)(pm, "cmdImport").PerformClick()
            Application.DoEvents()
            Dim tree = Find(Of TreeView)(pm, "trv1")
            Assert.Equal({"Heizung Schule", "Parkplatz Bauhof"}, Node(tree, "Bauhof West").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray())
            Assert.Equal(0, Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte").Nodes.Count)
            ' Assert.Equal on the whole list means exactly one box was shown, with this text and
            ' its trailing space.
            Assert.Equal({"Import erfolgreich. "}, boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub SessionValueOpensTheProjectAndAnUnknownNumberIsReported()
        Using boxes As New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            TORTERIO.SessionService.SetValue("Projekt_ShowProjekt", "1000002")
            ' DoEvents lets navigation finish before the selected node and view are read.
            Application.DoEvents()
            Assert.Equal("Fenster Rathaus", tree.SelectedNode.Text)
            Assert.IsType(Of ucBaubeschreibung)(Shown(pm))
            TORTERIO.SessionService.SetValue("Projekt_ShowProjekt", "9999999")
            ' No DoEvents is called before this check, so the error box is expected to be shown
            ' during SetValue itself.
            Assert.Contains("Es konnte nicht zu dem gewünschten Element navigiert werden!" & vbCrLf & "Projekt konnte nicht gefunden werden!", boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingAPlanFileOrDrawingNodeStartsTheFile()
        ' A unique temporary root per run keeps runs from seeing each other's files.
        Dim root = IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_plaene_" & Guid.NewGuid().ToString("N"))
        Dim dir = IO.Path.Combine(root, "100001", "PLANARCHIV", "PROJEKTSPLAENE", "FMS1000001")
        IO.Directory.CreateDirectory(dir)
        For Each f In {"Grundriss.pdf", "Schnitt.dwf"}
            IO.File.WriteAllText(IO.Path.Combine(dir, f), "Plan")
        Next
        Dim oldRoot As String = Nothing
        Try
            Using boxes As New MessageBoxes(), xdg As New XdgOpen()
                Dim pm = OpenPMMain(100)
                oldRoot = TORTERIO.PlugInLib.PlugInManager.Instance.PlansRoot
                ' The root is set after opening and before Plandaten is selected; the assertion
                ' below shows the file nodes appear after selection.
                TORTERIO.PlugInLib.PlugInManager.Instance.PlansRoot = root
                Dim tree = Find(Of TreeView)(pm, "trv1")
                Dim plandaten = Node(tree, "Dachsanierung Rathaus").Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Plandaten")
                tree.SelectedNode = plandaten
                Application.DoEvents()
                Assert.Equal({"Grundriss.pdf", "Schnitt.dwf"}, plandaten.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray())
                ' A drawing node as the tree makes it for DWF files (ReadSubFoldersProj with MakeFMSNode).
                Dim drawing As New TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode(-1, -1, Nothing, "") With {.Text = "Ansicht.dwf"}
                ' The node's text is "Ansicht.dwf" but its DWF file is Schnitt.dwf, so the started
                ' path must come from the file, not from the text.
                drawing.SetDWFFile(IO.Path.Combine(dir, "Schnitt.dwf"))
                plandaten.Nodes.Add(drawing)
                For Each n In {Node(tree, "Grundriss.pdf"), drawing}
                    ' Clicks 2 with the left button, as a real double click reports.
                    Raise(tree, "OnNodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 2, 0, 0))
                Next
                ' Opened(2) polls for up to ten seconds for two recorded paths because the files
                ' are started as separate processes. The paths are sorted because those processes
                ' may finish in either order.
                Assert.Equal({IO.Path.Combine(dir, "Grundriss.pdf"), IO.Path.Combine(dir, "Schnitt.dwf")}, xdg.Opened(2).OrderBy(Function(t) t).ToArray())
                Assert.Empty(boxes.Shown)
            End Using
        Finally
            ' Restoring the plans root and deleting the folder in Finally keeps later tests
            ' unaffected when an assertion fails.
            TORTERIO.PlugInLib.PlugInManager.Instance.PlansRoot = oldRoot
            IO.Directory.Delete(root, True)
        End Try
    End Sub

    <Theory>
    <InlineData(100, True, True)>
    <InlineData(100, False, False)>
    <InlineData(500, True, False)>
    Public Sub OnlyAdministratorWithWriteMayDrag(level As Integer, write As Boolean, allowed As Boolean)
        Using New MessageBoxes()
            ResetData(level)
            ' ResetData sets Write to True for every policy, so the case without write access
            ' overrides it afterwards.
            TORTERIO.HostSettings.Values("Security.Projektmanagement.Write") = write.ToString()
            Dim pm = ShowPMMain()
            Dim list = Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte")
            ' The list is enabled only for level 100 together with write access. Level 500 stays
            ' disabled even with write access.
            Assert.Equal(allowed, list.Enabled)
            ' A started drag would wait for the mouse; a refused one returns at once.
            If Not allowed Then Raise(list, "OnItemDrag", New ItemDragEventArgs(MouseButtons.Left, list.Nodes(0)))
        End Using
    End Sub
End Class
