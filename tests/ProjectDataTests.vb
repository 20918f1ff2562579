Imports System.Reflection
Imports GarlaRen
Imports TORTERIO.BLL

''' <summary>J14–J17: projects from templates, templates, project master data with its exports, and the cost-item lookup.</summary>
Public Class ProjectDataTests
    ''' <summary>PMMain switched to the master-data tree with the node selected; the control it shows.</summary>
    Private Shared Function OpenNode(Of T As Control)(node As String) As T
        Dim pm = OpenPMMain(100)
        Find(Of Button)(pm, "cmdPoolUC").PerformClick()
        Application.DoEvents()
        Dim tree = Find(Of TreeView)(pm, "trv1")
        tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = node)
        Application.DoEvents()
        Return Find(Of SplitContainer)(pm, "splMain").Panel2.Controls.OfType(Of T)().Single()
    End Function

    ''' <summary>Runs the action from a timer on the next visible form that matches, while a dialog blocks the test.</summary>
    Private Shared Sub WhenShown(match As Func(Of Form, Boolean), action As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                               If f Is Nothing Then Return
                               t.Stop()
                               action(f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Answers the next host chooser: selects the rows whose column holds one of the values, then OK.</summary>
    Private Shared Sub Choose(column As String, ParamArray values As String())
        WhenShown(Function(f) TypeOf f Is HostChooser, Sub(f)
                                                           Dim c = DirectCast(f, HostChooser)
                                                           c.Grid.ClearSelection()
                                                           For Each r As DataGridViewRow In c.Grid.Rows
                                                               r.Selected = values.Contains(DirectCast(r.DataBoundItem, DataRowView)(column).ToString())
                                                           Next
                                                           c.OkButton.PerformClick()
                                                       End Sub)
    End Sub

    Private Shared Sub ClickCell(g As DataGridView, col As String, row As Integer)
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(g.Columns(col).Index, row)})
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into a grid cell; returns whether the grid accepted it.</summary>
    Private Shared Function EditCell(g As DataGridView, col As String, row As Integer, text As String) As Boolean
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        Dim ok = g.EndEdit()
        If ok Then g.BindingContext(g.DataSource).EndCurrentEdit()
        Return ok
    End Function

    Private Shared Function Rows(sql As String) As String()
        Return Ds.RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
    End Function

    Private Shared Function Items(c As ComboBox) As String()
        Return c.Items.Cast(Of Object).Select(Function(i) c.GetItemText(i)).ToArray()
    End Function

    <Fact>
    Public Sub ProjektAnlegenWritesTheTickedTemplatesPerBudgetLevelAndTheProject()
        Using mb As New MessageBoxes()
            Dim uc = OpenNode(Of ucKostenProjektZuw)("Projekt anlegen")
            Dim grid = Find(Of DataGridView)(uc, "dgVorlagen")
            Assert.Equal(5, grid.Rows.Count)
            Find(Of TextBox)(uc, "tbProjektbezeichnung").Text = "Neubau Garage"
            Find(Of TextBox)(uc, "tbGruppierung").Text = "G5"
            Find(Of ComboBox)(uc, "cmbLiegenschaft").SelectedValue = "100003"
            Choose("pnr", "0000007")
            Find(Of Button)(uc, "cmdIpaSelect").PerformClick()
            Assert.Equal("Bauleiter, Berta;", Find(Of TextBox)(uc, "tbVerantwortlicher").Text)
            For Each r As DataGridViewRow In grid.Rows
                r.Cells("colSelect").Value = r.Cells("colID2").Value.ToString() = "310" OrElse (r.Cells("colID1").Value.ToString() = "400" AndAlso r.Cells("colID2").Value.ToString() = "")
            Next
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Empty(mb.Shown)
            Assert.Equal("0", Ds.GetValue("select (select count(*) from t_baup_projektdaten where rkv_id='100003') + (select count(*) from t_baup_sap_projekte where gruppierung='G5')"))
            Find(Of TextBox)(uc, "tbProjektnummer").Text = "3000001"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"Anlegen erfolgreich"}, mb.Shown)
            Dim jahr = Now.Year.ToString()
            Assert.Equal({"LH.3000001|LH.3000001.300.310|Mauerwerk|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr, "LH.3000001|LH.3000001.400|Technik|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr,
                          "UH.3000001|UH.3000001.300.310|Mauerwerk|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr, "UH.3000001|UH.3000001.400|Technik|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr},
                         Rows("select projektdefinition, psp_element_identifikation, psp_bezeichnung, veranw_pnr, veranw_bezeichnung, gruppierung, projektbezeichnung, jahr from t_baup_sap_projekte where projektdefinition like '%.3000001' order by 2"))
            Assert.Equal({"Neubau Garage|100003|True"}, Rows("select projektname, rkv_id, manuelleanlage from t_baup_projektdaten where projektnr='3000001'"))
        End Using
    End Sub

    <Fact>
    Public Sub ProjektvorlagenAddLevelsEditDescriptionsAndDelete()
        Dim uc As ucProjektVorlagen, e1 As ComboBox, e2 As ComboBox, grid As DataGridView
        Using mb As New MessageBoxes()
            uc = OpenNode(Of ucProjektVorlagen)("Projektvorlagen")
            e1 = Find(Of ComboBox)(uc, "cmbEbene1") : e2 = Find(Of ComboBox)(uc, "cmbEbene2") : grid = Find(Of DataGridView)(uc, "dgVorlagen")
            Assert.Equal({"300", "400"}, Items(e1))
            Assert.Equal({"", "310", "320"}, Items(e2))
            Assert.Equal(3, grid.Rows.Count)
            e1.Text = "500" : e2.Text = "510" : Find(Of TextBox)(uc, "tbID1Bez").Text = "Ausbau" : Find(Of TextBox)(uc, "tbID2Bez").Text = ""
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"Es müssen alle Felder aufgefüllt werden"}, mb.Shown)
            Find(Of TextBox)(uc, "tbID2Bez").Text = "Innenausbau"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"500|Ausbau||", "500|Ausbau|510|Innenausbau"}, Rows("select ebene1, ebene1bez, ebene2, ebene2bez from t_baup_vorlagen where ebene1='500' order by autoid"))
            Assert.Equal({"300", "400", "500"}, Items(e1))
            e1.SelectedValue = "400"
            e2.Text = "420" : Find(Of TextBox)(uc, "tbID2Bez").Text = "Lüftung"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"400|Technik|410|Heizung", "400|Technik|420|Lüftung"}, Rows("select ebene1, ebene1bez, ebene2, ebene2bez from t_baup_vorlagen where ebene2 like '4%' order by ebene2"))
            e1.SelectedValue = "300"
            Application.DoEvents()
            Assert.True(EditCell(grid, "colBeschreibung2", 2, "Stahlbeton"))
            Find(Of Button)(uc, "cmdSave").PerformClick()
            Assert.Equal("Speichern erfolgreich", mb.Shown.Last())
            Assert.Equal("Stahlbeton", Ds.GetValue("select beschreibung2 from t_baup_vorlagen where ebene2='320'"))
        End Using
        Using New MessageBoxes(DialogResult.Yes)
            ClickCell(grid, "colDelete", 1)
            Assert.Equal({"300|", "300|320"}, Rows("select ebene1, ebene2 from t_baup_vorlagen where ebene1='300' order by autoid"))
        End Using
        Using New MessageBoxes(DialogResult.Yes)
            e1.SelectedValue = "400"
            Application.DoEvents()
            ClickCell(grid, "colDelete", 0)
            Assert.Equal("0", Ds.GetValue("select count(*) from t_baup_vorlagen where ebene1='400'"))
        End Using
    End Sub
End Class
