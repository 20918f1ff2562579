Imports GarlaRen
Imports TORTERIO.PlugInLib

''' <summary>The plug-in opens in the host window with its tree, filter and buttons by level.</summary>
Public Class StartTests
    ''' <summary>
    ''' TreeText indents each text by its node's level, so a three-space prefix keeps every node at
    ''' level 3 or deeper, trimmed. That includes the nodes under each project, such as "Dokumente"
    ''' at level 4, which is why callers filter those out again.
    ''' </summary>
    Private Shared Function Projects(tree As TreeView) As List(Of String)
        Return TreeText(tree.Nodes).Where(Function(t) t.StartsWith("   ")).Select(Function(t) t.Trim()).ToList()
    End Function

    <Fact>
    Public Sub PlugInOpensWithTreeUnassignedProjectsAndAdminButtons()
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            Dim text = TreeText(tree.Nodes)
            ' Dropping texts with four leading spaces keeps levels 0 to 3: root, region, property
            ' and project. The nodes below a project are checked through the project node itself.
            Assert.Equal({"Land", " Region Nord", "  Rathaus Nord", "   Dachsanierung Rathaus", "   Fenster Rathaus", "  Schule Süd", "   Turnhalle Schule"},
                         text.Where(Function(t) Not t.StartsWith("    ")).ToArray())
            ' Land, Region Nord, Rathaus Nord, then that property's first project, which is
            ' "Dachsanierung Rathaus" in the listing above.
            Dim projekt = tree.Nodes(0).Nodes(0).Nodes(0).Nodes(0)
            Assert.IsType(Of ProjektNode)(projekt)
            Assert.Equal(9, projekt.Nodes.Count)
            Assert.Equal("Projektzuweisungen", projekt.Nodes(8).Text)
            ' Sorting descending makes the check independent of the order in which the list was
            ' filled: "Parkplatz Bauhof" sorts after "Heizung Schule".
            Assert.Equal({"Parkplatz Bauhof", "Heizung Schule"}, Find(Of TreeView)(pm, "TreeNichtzugewieseneProjekte").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderByDescending(Function(s) s).ToArray())
            ' At level 100 the import button is enabled; the theory below expects it disabled at
            ' levels 600, 700 and 900.
            Assert.True(Find(Of Button)(pm, "cmdImport").Enabled)
            Assert.Equal("Projektmanagement", pm.Controls.Find("panTop", True).Single().Controls.OfType(Of ucHeader)().Single().Title)
            Assert.True(PlugInManager.Instance.SearchProviders.ContainsKey(ProjektSearchProvider.Instance.Id))
        End Using
    End Sub

    <Fact>
    Public Sub SubCategoryFilterKeepsOnlyItsProjectsAndBitteWaehlenRestores()
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            ' DoEvents after each selection lets that selection's handlers run before the next
            ' value is set and before the tree is read.
            Find(Of ComboBox)(pm, "cmbKategorie").SelectedValue = 1
            Application.DoEvents()
            Find(Of ComboBox)(pm, "cmbUnterKat").SelectedValue = 1
            Application.DoEvents()
            ' Projects also returns the level-4 child texts, so the fixed child names and any text
            ' containing "ö" are removed. Only project names are left, and sub-category 1 keeps
            ' just one of them.
            Assert.Equal({"Dachsanierung Rathaus"}, Projects(tree).Where(Function(t) Not t.Contains("ö") AndAlso Not {"Dokumente", "Kostenübersicht", "Plandaten", "Projektsabwicklung", "Zuweisung Grafische Elemente", "beteiligte Firmen", "Meilensteine", "Projektzuweisungen"}.Contains(t)).ToArray())
            Find(Of ComboBox)(pm, "cmbKategorie").SelectedValue = -1
            Application.DoEvents()
            ' Nodes(0).Nodes(0) is Region Nord. Its properties hold 2 + 1 = 3 projects again once
            ' category -1 is chosen, the same as the unfiltered tree.
            Assert.Equal(3, tree.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Sum(Function(n) n.Nodes.Count))
        End Using
    End Sub

    <Theory>
    <InlineData(600, "0000006", "Rathaus Nord|Dachsanierung Rathaus|Fenster Rathaus")>
    <InlineData(700, "0000007", "Rathaus Nord|Dachsanierung Rathaus|Schule Süd|Turnhalle Schule")>
    <InlineData(900, "0000005", "Rathaus Nord|Dachsanierung Rathaus|Schule Süd|Turnhalle Schule")>
    Public Sub TreeShowsOnlyTheUsersProperties(level As Integer, pnr As String, expected As String)
        Using New MessageBoxes()
            Dim pm = OpenPMMain(level, pnr)
            Dim tree = Find(Of TreeView)(pm, "trv1")
            ' A two-space but not four-space prefix keeps levels 2 and 3 (properties and their
            ' projects). For example, level 600 with "0000006" expects Schule Süd and its project
            ' to be missing.
            Dim shown = TreeText(tree.Nodes).Where(Function(t) t.StartsWith("  ") AndAlso Not t.StartsWith("    ")).Select(Function(t) t.Trim())
            Assert.Equal(expected.Split("|"c), shown.ToArray())
            Assert.False(Find(Of Button)(pm, "cmdImport").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ControllerSeesOnlyPropertiesItsProjectPolicyAllows()
        Using New MessageBoxes()
            ResetData(500)
            ' ResetData removes this setting, so it must be written after ResetData and before
            ' ShowPMMain opens the form.
            TORTERIO.HostSettings.Values("Security.Projektmanagement.Projects") = "000000;000001;100002"
            Dim pm = ShowPMMain()
            ' A two-space but not three-space prefix keeps exactly level 2, the properties.
            Dim shown = TreeText(Find(Of TreeView)(pm, "trv1").Nodes).Where(Function(t) t.StartsWith("  ") AndAlso Not t.StartsWith("   ")).Select(Function(t) t.Trim())
            Assert.Equal({"Schule Süd"}, shown.ToArray())
        End Using
    End Sub
End Class
