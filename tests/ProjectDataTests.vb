Imports GarlaRen
Imports TORTERIO.BLL

''' <summary>Projects from templates, templates, project master data with its exports, and the cost-item lookup.</summary>
Public Class ProjectDataTests
    ''' <summary>PMMain switched to the master-data tree with the node selected; the control it shows.</summary>
    Private Shared Function OpenNode(Of T As Control)(node As String) As T
        ' Follows the same route as the master-data helpers, but the control is taken by type from
        ' splMain's second panel. Single fails when that panel holds no control of type T or more
        ' than one.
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
        ' A Windows Forms timer, so the action runs inside the modal loop of the blocking dialog.
        ' The timer is not returned; it stops only once a matching form appears.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Only visible forms are tested, so a form that is built but not
                               ' yet shown is picked up on a later tick.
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
                                                           ' Clearing first means only the rows matched below
                                                           ' end up selected. Each row is selected exactly when
                                                           ' its bound column value, as text, is one of the
                                                           ' values.
                                                           c.Grid.ClearSelection()
                                                           For Each r As DataGridViewRow In c.Grid.Rows
                                                               ' DirectCast needs the grid to be bound to
                                                               ' DataRowView items. Values compare as strings, so
                                                               ' "0000007" must match including its leading zeros.
                                                               r.Selected = values.Contains(DirectCast(r.DataBoundItem, DataRowView)(column).ToString())
                                                           Next
                                                           c.OkButton.PerformClick()
                                                       End Sub)
    End Sub

    Private Shared Function Rows(sql As String) As String()
        ' Convert.ToString gives an empty string for DBNull and current-culture text for numbers,
        ' as in "2500,50".
        Return Ds.RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
    End Function

    Private Shared Function Items(c As ComboBox) As String()
        ' GetItemText applies the combo's DisplayMember, so bound items yield their display text
        ' rather than the row object's type name.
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
            ' Registered before the button that opens the chooser; the timer then picks the row
            ' whose pnr matches.
            Choose("pnr", "0000007")
            Find(Of Button)(uc, "cmdIpaSelect").PerformClick()
            Assert.Equal("Bauleiter, Berta;", Find(Of TextBox)(uc, "tbVerantwortlicher").Text)
            ' Ticks template 310 and the row of level 400 that has an empty ID2; every other row
            ' is unticked.
            For Each r As DataGridViewRow In grid.Rows
                r.Cells("colSelect").Value = r.Cells("colID2").Value.ToString() = "310" OrElse (r.Cells("colID1").Value.ToString() = "400" AndAlso r.Cells("colID2").Value.ToString() = "")
            Next
            ' Without a project number the first add shows no box, and the count below confirms
            ' that nothing was written.
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Empty(mb.Shown)
            ' Both counts are summed in one query, so "0" means neither table got a row.
            Assert.Equal("0", Ds.GetValue("select (select count(*) from t_baup_projektdaten where rkv_id='100003') + (select count(*) from t_baup_sap_projekte where gruppierung='G5')"))
            Find(Of TextBox)(uc, "tbProjektnummer").Text = "3000001"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"Anlegen erfolgreich"}, mb.Shown)
            Dim jahr = Now.Year.ToString()
            ' Two ticked templates times the two budget levels LH and UH give four rows. Each PSP
            ' id appends ID1 and, when set, ID2 to the level's definition, for example LH.3000001
            ' plus 300.310.
            Assert.Equal({"LH.3000001|LH.3000001.300.310|Mauerwerk|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr, "LH.3000001|LH.3000001.400|Technik|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr,
                          "UH.3000001|UH.3000001.300.310|Mauerwerk|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr, "UH.3000001|UH.3000001.400|Technik|00000071|Bauleiter, Berta|G5|Neubau Garage|" & jahr},
                         Rows("select projektdefinition, psp_element_identifikation, psp_bezeichnung, veranw_pnr, veranw_bezeichnung, gruppierung, projektbezeichnung, jahr from t_baup_sap_projekte where projektdefinition like '%.3000001' order by 2"))
            Assert.Equal({"Neubau Garage|100003|True"}, Rows("select projektname, rkv_id, manuelleanlage from t_baup_projektdaten where projektnr='3000001'"))
            ' PMMain sits on the form that hosts the control, so the tree is reached through
            ' FindForm.
            Dim pm = uc.FindForm().Controls.OfType(Of PMMain)().Single()
            Find(Of Button)(pm, "cmdPoolUC").PerformClick()
            Assert.Contains("   Neubau Garage", TreeText(Find(Of TreeView)(pm, "trv1").Nodes))
        End Using
    End Sub

    <Fact>
    Public Sub ProjektvorlagenAddLevelsEditDescriptionsAndDelete()
        Dim uc As ucProjektVorlagen, e1 As ComboBox, e2 As ComboBox, grid As DataGridView
        Using mb As New MessageBoxes()
            uc = OpenNode(Of ucProjektVorlagen)("Projektvorlagen")
            e1 = Find(Of ComboBox)(uc, "cmbEbene1") : e2 = Find(Of ComboBox)(uc, "cmbEbene2") : grid = Find(Of DataGridView)(uc, "dgVorlagen")
            Assert.Equal({"300", "400"}, Items(e1))
            ' Level 2 offers an empty first item, used for templates that have only a level 1.
            Assert.Equal({"", "310", "320"}, Items(e2))
            Assert.Equal(3, grid.Rows.Count)
            e1.Text = "500" : e2.Text = "510" : Find(Of TextBox)(uc, "tbID1Bez").Text = "Ausbau" : Find(Of TextBox)(uc, "tbID2Bez").Text = ""
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            ' An empty level-2 description is refused with one box, and nothing is written.
            Assert.Equal({"Es müssen alle Felder aufgefüllt werden"}, mb.Shown)
            Find(Of TextBox)(uc, "tbID2Bez").Text = "Innenausbau"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            ' A new level 1 also gets its own row with empty level-2 fields, written before the
            ' level-2 row (rows are ordered by autoid).
            Assert.Equal({"500|Ausbau||", "500|Ausbau|510|Innenausbau"}, Rows("select ebene1, ebene1bez, ebene2, ebene2bez from t_baup_vorlagen where ebene1='500' order by autoid"))
            Assert.Equal({"300", "400", "500"}, Items(e1))
            e1.SelectedValue = "400"
            ' With 400 selected, the new 420 takes over the existing level-1 description Technik.
            e2.Text = "420" : Find(Of TextBox)(uc, "tbID2Bez").Text = "Lüftung"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"400|Technik|410|Heizung", "400|Technik|420|Lüftung"}, Rows("select ebene1, ebene1bez, ebene2, ebene2bez from t_baup_vorlagen where ebene2 like '4%' order by ebene2"))
            e1.SelectedValue = "300"
            ' DoEvents lets the grid reload for level 300 before row 2, template 320, is edited.
            Application.DoEvents()
            Assert.True(EditCell(grid, "colBeschreibung2", 2, "Stahlbeton"))
            Find(Of Button)(uc, "cmdSave").PerformClick()
            Assert.Equal("Speichern erfolgreich", mb.Shown.Last())
            Assert.Equal("Stahlbeton", Ds.GetValue("select beschreibung2 from t_baup_vorlagen where ebene2='320'"))
        End Using
        ' Each deletion runs in its own block, so a fresh queue answers its confirmation Yes; the
        ' boxes of the first block all got OK.
        Using New MessageBoxes(DialogResult.Yes)
            ' Row 1 is template 310, so the level-1 row and template 320 remain.
            ClickCell(grid, "colDelete", 1)
            Assert.Equal({"300|", "300|320"}, Rows("select ebene1, ebene2 from t_baup_vorlagen where ebene1='300' order by autoid"))
        End Using
        Using New MessageBoxes(DialogResult.Yes)
            e1.SelectedValue = "400"
            Application.DoEvents()
            ' Row 0 is the level-1 row of 400. Deleting it removes every template of that level,
            ' including 410 and 420.
            ClickCell(grid, "colDelete", 0)
            Assert.Equal("0", Ds.GetValue("select count(*) from t_baup_vorlagen where ebene1='400'"))
        End Using
    End Sub

    <Fact>
    Public Sub ProjektstammdatenSymbolsCompaniesContactsAmountsNewAndDeletedProjects()
        Dim uc As ucProjektstammdaten, grid As DataGridView
        Using mb As New MessageBoxes()
            uc = OpenNode(Of ucProjektstammdaten)("Projektstammdaten")
            grid = Find(Of DataGridView)(uc, "dgStammdaten")
            Assert.Equal({"1000001", "1000002", "1000003", "1000009"}, Items(Find(Of ComboBox)(uc, "cmbProjektnr")))
            Assert.Equal({"A01", "A02"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colSymbole").Value.ToString()).ToArray())
            Assert.StartsWith("Berg, Bea, Lang, Lukas", grid.Rows(0).Cells("colAnsprechpartner").Value.ToString())
            Assert.Equal("150.000,00", Find(Of TextBox)(uc, "tbSchaetzkosten").Text)
            Find(Of TextBox)(uc, "tbSymbol").Text = "A03"
            Find(Of Button)(uc, "cmdAdd").PerformClick()
            Assert.Equal({"Speicherung erfolgreich"}, mb.Shown)
            Dim vogel = CInt(Ds.GetValue("select autoid from t_firmenverwaltung where firma='Sanitär Vogel KG'"))
            ' Row 2 is the A03 row just added.
            ChooseInCell(grid, "colFirma1", 2, "Sanitär Vogel KG")
            Assert.Equal("Sanitär Vogel KG", grid.Rows(2).Cells("colFirma1").FormattedValue)
            ' Registered before the click on the contact image cell, which opens the chooser.
            Choose("ansprechperson", "Vogel, Viktor")
            ClickCell(grid, "colImgAnspr1", 2)
            ' A negative amount is refused with a box, and CancelEdit drops the rejected text
            ' before the valid value is entered.
            Assert.False(EditCell(grid, "colAuftragssumme", 2, "-5"))
            Assert.Equal("Auftragssumme muss eine Zahl sein.", mb.Shown.Last())
            grid.CancelEdit()
            Assert.True(EditCell(grid, "colAuftragssumme", 2, "2500,5"))
            Find(Of TextBox)(uc, "tbSchaetzkosten").Text = "160000"
            Find(Of Button)(uc, "cmdSave").PerformClick()
            Assert.Equal("Speichern erfolgreich", mb.Shown.Last())
            ' The contact is stored as its autoid followed by ";", and 2500,5 is stored as
            ' 2500,50.
            Assert.Equal({"A03|" & vogel & "|" & Ds.GetValue("select autoid from t_firmenverwaltung_ansprechpartner where ansprechperson='Vogel, Viktor'") & ";|2500,50"},
                         Rows("select symbol, firma, ansprechpartner, auftragssumme from t_baup_projektstammdaten where symbol='A03'"))
            Assert.Equal("160000,00", Ds.GetValue("select schaetzkosten from t_baup_projektstammdaten_kosten where projektnr='1000001'"))
            ' Project 1000001 still has master data and 1000002 has invoices, so both deletions
            ' are refused. Skip(3) passes over the three earlier boxes: the add, the refused
            ' amount and the save.
            Find(Of Button)(uc, "cmdDelete").PerformClick()
            Find(Of ComboBox)(uc, "cmbProjektnr").SelectedValue = "1000002"
            Find(Of Button)(uc, "cmdDelete").PerformClick()
            Assert.Equal({"Es sind noch Stammdaten vorhanden." & vbNewLine & "Keine Löschung möglich", "Dem Projekt sind noch Rechnungen zugewiesen" & vbNewLine & "Keine Löschung möglich"}, mb.Shown.Skip(3).ToArray())
            ' Three attempts run in one tick. The empty number and the existing number are
            ' refused, and the third attempt creates 4000001 with an LH and a UH definition.
            WhenShown(Function(f) TypeOf f Is FProjektNew, Sub(f)
                                                              For Each nr In {"", "1000001", "4000001"}
                                                                  Find(Of TextBox)(f, "tbProjektnr").Text = nr
                                                                  Find(Of Button)(f, "cmdAdd").PerformClick()
                                                              Next
                                                          End Sub)
            Find(Of Button)(uc, "cmdProjekt").PerformClick()
            Assert.Equal({"Projektnr. muss ausgefüllt sein", "Projektnummer bereits vorhanden." & vbCrLf & "Bitte geben Sie eine andere Projektnr. ein", "Projekt angelegt"}, mb.Shown.Skip(5).ToArray())
            ' The new project becomes the selected one, which the final deletion relies on.
            Assert.Equal("4000001", Find(Of ComboBox)(uc, "cmbProjektnr").SelectedValue)
            Assert.Equal({"LH.4000001", "UH.4000001"}, Rows("select projektdefinition from t_baup_sap_projekte where projektdefinition like '%4000001' order by 1"))
        End Using
        Using New MessageBoxes(DialogResult.Yes)
            ' The new project has no master data or invoices, so after the Yes it is deleted.
            Find(Of Button)(uc, "cmdDelete").PerformClick()
            Assert.Equal("0", Ds.GetValue("select count(*) from t_baup_projektdaten where projektnr='4000001'"))
        End Using
    End Sub

    <Fact>
    Public Sub ProjektstammdatenExportsOrderListAndEvaluationToExcelAndShowsTheReport()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_i5_excel")
        IO.Directory.CreateDirectory(dir)
        For Each k In {"CreatePath", "CreatePathAuftrag"}
            TORTERIO.HostSettings.Values("RKVView.Projektmanagement." & k) = dir & "/"
        Next
        TORTERIO.HostSettings.Values("RKVView.Projektmanagement.ProjektAuswertungFilename") = dir & "/Projektdaten.xlsx"
        TORTERIO.HostSettings.Values("RKVView.Projektmanagement.ProjektAuftragFilename") = dir & "/Auftragsdaten.xlsx"
        ' Both export folders and file names point into one temp folder, and the two target files
        ' are created empty so they exist before the exports run.
        IO.File.WriteAllText(dir & "/Projektdaten.xlsx", "") : IO.File.WriteAllText(dir & "/Auftragsdaten.xlsx", "")
        ' Both variables are filled inside the timer callbacks and asserted only after the
        ' master-data dialog has closed.
        Dim cells As New List(Of String())
        Dim report = ""
        Using New MessageBoxes()
            Dim pm = OpenPMMain(100)
            ' Nested waits: the outer action runs once the master-data dialog is up. It registers
            ' the inner wait for the report form and then opens that form, so the inner action
            ' runs while the report form blocks.
            WhenShown(Function(f) f.Controls.OfType(Of ucProjektstammdaten)().Any(),
                Sub(f)
                    Dim uc = f.Controls.OfType(Of ucProjektstammdaten)().Single()
                    WhenShown(Function(r) TypeOf r Is FReport_Projektstamm,
                        Sub(r)
                            For Each b In {"cmdReportAuftrag", "cmdProjektauswertung"}
                                Find(Of Button)(r, b).PerformClick()
                                ' Last picks the newest window named ExcelWindow, the one the
                                ' button just opened, and its grid rows are appended as text.
                                Dim x = Application.OpenForms.Cast(Of Form)().Last(Function(w) w.Name = "ExcelWindow")
                                cells.AddRange(Find(Of DataGridView)(x, "dgCells").Rows.Cast(Of DataGridViewRow).Select(Function(row) row.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)).ToArray()))
                                x.Close()
                            Next
                            Find(Of Button)(r, "cmdclose").PerformClick()
                        End Sub)
                    Find(Of Button)(uc, "cmdReportAlles").PerformClick()
                    Find(Of Button)(uc, "cmdSchnelleUebersicht").PerformClick()
                    Dim rep = Application.OpenForms.OfType(Of TORTERIO.BLL.DRARALIO.FReports)().Single()
                    report = rep.ReportText
                    rep.Close()
                    Find(Of Button)(uc, "cmdClose").PerformClick()
                End Sub)
            Find(Of Button)(pm, "cmdProjektStammdaten").PerformClick()
        End Using
        ' Rows 0 to 5 come from the order list (a header plus five data rows); row 6 is the
        ' evaluation's header and row 7 its first data row.
        Assert.Equal("Projektnr|Projektname|Bewilligte Summe|Auftragssumme|Auftragsumme 2|Symbol|Symbolbeschreibung|Rechnungsnummer|Rechnungstext|Firmenname|Nettobetrag", String.Join("|", cells(0)))
        Assert.Equal("1000001|Dachsanierung Rathaus|13.000,00|12.000,00|500,00|A01|Gerüst|R-101|Gerüst Abschlag|Gerüstbau Lang GmbH|6.000,00", String.Join("|", cells(1)))
        Assert.Equal("1000001|Dachsanierung Rathaus|8.000,00|8.000,00||A02|Sanitär||||", String.Join("|", cells(2)))
        Assert.Equal("1000002|Fenster Rathaus||||||R-201|Sanitär Fenster|Sanitär Vogel KG|1.500,00", String.Join("|", cells(3)))
        Assert.Equal({"1000003", "1000009", "projektnr"}, cells.Skip(4).Take(3).Select(Function(c) c(0)).ToArray())
        Assert.Equal("1000001|Dachsanierung Rathaus|100001|120000,00|55000,00", String.Join("|", cells(7)))
        Assert.Contains("Bericht: Projekt Stammdatenübersicht", report)
    End Sub

    <Fact>
    Public Sub OrderListKeepsManyUnbilledAreasAndAreasBilledOnlyOnAnotherProject()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_auftragsliste")
        IO.Directory.CreateDirectory(dir)
        TORTERIO.HostSettings.Values("RKVView.Projektmanagement.CreatePathAuftrag") = dir & "/"
        TORTERIO.HostSettings.Values("RKVView.Projektmanagement.ProjektAuftragFilename") = dir & "/Auftragsdaten.xlsx"
        IO.File.WriteAllText(dir & "/Auftragsdaten.xlsx", "")
        Using boxes As New MessageBoxes()
            ResetData(100)
            ' 60 areas without invoices on each of two projects, and area A02 of 1000001 billed on 1000002 only.
            Ds.ExcecuteNonQuery("insert into t_baup_projektstammdaten (projektnr, symbol, beschreibung) select p, 'Z' || n, 'Zusatz' from generate_series(1, 60) n, (values ('1000001'), ('1000002')) v(p);" &
                                "update t_rv_rechnungen set bereich = 'A02' where rechnungsnr = 'R-201'")
            ' The report form is created directly and shown modeless, so the export runs inside
            ' PerformClick and has finished when it returns.
            Dim f As New FReport_Projektstamm(Ds)
            f.Show()
            Find(Of Button)(f, "cmdReportAuftrag").PerformClick()
            ' ToList takes a snapshot before closing, because closing forms changes OpenForms.
            For Each w In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Name = "ExcelWindow" OrElse x Is f).ToList()
                w.Close()
            Next
            Assert.Empty(boxes.Shown)
        End Using
        ' The export file is read back as tab-separated text lines.
        Dim rows = IO.File.ReadAllLines(dir & "/Auftragsdaten.xlsx").Select(Function(r) r.Split(ControlChars.Tab)).ToList()
        ' The count is one header, 120 rows for the 60 added areas on each of two projects, and
        ' five more rows from the seeded data.
        Assert.Equal(1 + 4 + 1 + 120, rows.Count)
        ' Columns 5 and 6 hold symbol and description, in the header's order. Area A02 of 1000001
        ' stays listed even though its invoice now sits on 1000002.
        Assert.Contains("1000001|Sanitär", rows.Where(Function(r) r(5) = "A02").Select(Function(r) r(0) & "|" & r(6)))
    End Sub

    <Fact>
    Public Sub DefKosteneingabeShowsThePspElementsDescriptionsResponsibleAndGrouping()
        Using New MessageBoxes()
            Dim uc = OpenNode(Of ucKostenDef)("Def. Kosteneingabe")
            Dim nr = Find(Of ComboBox)(uc, "cmbProjektnr"), id1 = Find(Of ComboBox)(uc, "cmbID1"), id2 = Find(Of ComboBox)(uc, "cmbID2")
            ' Items are sorted before comparing, so only the set of project numbers matters, not
            ' the combo's order.
            Assert.Equal({"1000001", "1000002", "1000003", "2000001", "2000002"}, Items(nr).OrderBy(Function(s) s).ToArray())
            nr.SelectedValue = "2000001"
            Assert.Equal("Parkplatz", Find(Of TextBox)(uc, "tbProjektbez").Text)
            Assert.Equal({"300", "400"}, Items(id1).OrderBy(Function(s) s).ToArray())
            id1.SelectedValue = "300"
            Assert.Equal("Rohbau Parkplatz", Find(Of TextBox)(uc, "tbID1Bez").Text)
            Assert.Equal({"310", "320"}, Items(id2).OrderBy(Function(s) s).ToArray())
            ' Each case reads ID2|description|responsible|grouping; selecting the ID2 value
            ' refills the three text boxes that are compared.
            For Each c In {"310|Pflaster|BAU|G3", "320|Randsteine|CAF|G4"}
                id2.SelectedValue = c.Split("|"c)(0)
                Assert.Equal(c, String.Join("|", id2.Text, Find(Of TextBox)(uc, "tbID2Bez").Text, Find(Of TextBox)(uc, "tbVerantwortlicher").Text, Find(Of TextBox)(uc, "tbGruppierung").Text))
            Next
        End Using
    End Sub
End Class
