Imports GarlaRen
Imports TORTERIO.BLL.DRARALIO

''' <summary>Reports on the checked projects, and Offene Projekte.</summary>
Public Class ReportTests
    ''' <summary>
    ''' Flattens the tree depth-first: each node comes before its children, at any depth, so project
    ''' nodes are found however deeply they are nested. An empty collection yields nothing.
    ''' </summary>
    Private Shared Function Nodes(ns As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return ns.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    Private Shared Function OpenForm(name As String) As Form
        ' Takes the most recently opened form with that name. Last throws when none is open, so a
        ' window that failed to open fails the test at this point.
        Return Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = name)
    End Function

    ''' <summary>PMMain with the projects of these numbers checked in the tree, and its report window opened from the header.</summary>
    Private Shared Function OpenReport(level As Integer, ParamArray nrs As String()) As Form
        ' Resets the data at the given level first, so each report starts from the same fixture
        ' rows.
        ResetData(level)
        Return ShowReport(nrs)
    End Function

    ''' <summary>As OpenReport, on the data as it is.</summary>
    Private Shared Function ShowReport(ParamArray nrs As String()) As Form
        Dim pm = ShowPMMain()
        ' SelectedProjekts is shared state on PMMain. It is emptied first so that projects
        ' selected in an earlier test do not carry into this report.
        PMMain.SelectedProjekts.Clear()
        For Each n In Nodes(Find(Of TreeView)(pm, "trv1").Nodes).OfType(Of ProjektNode).Where(Function(p) nrs.Contains(p.ProjektNr))
            n.Checked = True
        Next
        Find(Of Button)(pm, "cmdReports").PerformClick()
        ' Lets the messages queued by the click run before the report window is looked up by name.
        Application.DoEvents()
        Return OpenForm("FReport_Projekt")
    End Function

    ''' <summary>A click on a grid cell's content, as the mouse gives it.</summary>
    Private Shared Sub Click(grid As DataGridView, row As Integer, col As String)
        ' OnCellContentClick is protected, so it is invoked through reflection. The column's index
        ' and the row go into the event arguments a mouse click on the cell content would carry.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns(col).Index, row)})
    End Sub

    Private Shared Function ReportText() As String
        ' Reads the newest FReports window, which is the report opened last. The tests check the
        ' parameter lines in its text.
        Return Application.OpenForms.OfType(Of FReports).Last().ReportText
    End Function

    <Fact>
    Public Sub ReportWindowFiltersCategoriesOpensReportsAndUnchecksTheTreeOnClose()
        Using boxes As New MessageBoxes()
            Dim rep = OpenReport(100, "1000001", "1000002")
            Dim grid = Find(Of DataGridView)(rep, "dgKategorie")
            ' Category 1 with content 2 is added twice. The second Add is refused with the
            ' duplicate message, so the grid holds one row.
            Find(Of ComboBox)(rep, "cbKategorie").SelectedValue = 1
            Find(Of ComboBox)(rep, "cbInhalte").SelectedValue = 2
            Find(Of Button)(rep, "cmdAdd").PerformClick()
            Find(Of Button)(rep, "cmdAdd").PerformClick()
            Assert.Equal({"Eintrag bereits in der Auflistung"}, boxes.Shown)
            ' The added row shows the name of the chosen content, not its id.
            Assert.Equal("Fassade", grid.Rows(0).Cells("ColInhalte").Value)
            Find(Of Button)(rep, "cmdKostenreport").PerformClick()
            Dim text = ReportText()
            Assert.Contains("Bericht: Projektkostenreport", text)
            ' Both checked projects reach the report as one comma-separated parameter.
            Assert.Contains("@projects = 1000001,1000002", text)
            ' A project unchecked in the tree while the window is open is left out of the next report.
            For Each n In Nodes(Find(Of TreeView)(Application.OpenForms.OfType(Of Host.HostWindow)().Last(), "trv1").Nodes).OfType(Of ProjektNode).Where(Function(p) p.ProjektNr = "1000002")
                n.Checked = False
            Next
            Find(Of Button)(rep, "cmdKostenreport").PerformClick()
            ' EndsWith proves that 1000002 is gone and that nothing follows the single remaining
            ' number.
            Assert.EndsWith("@projects = 1000001", ReportText())
            Find(Of Button)(rep, "cmdBaukostenindex").PerformClick()
            ' The end year is the current year, so the expected text is built from Now.Year rather
            ' than a fixed number.
            Assert.Contains("Bericht: Baukostenindex" & Environment.NewLine & "Gruppe: PRO" & Environment.NewLine & "Filter: Projekt" & Environment.NewLine & "Objekte: 000000-000-000" & Environment.NewLine & "@startyear = 2005" & Environment.NewLine & "@endyear = " & Now.Year, ReportText())
            Click(grid, 0, "colDelete")
            ' Deleting the only category row empties the grid.
            Assert.Equal(0, grid.Rows.Count)
            Find(Of Button)(rep, "cmdClose").PerformClick()
            ' Closing the report window unchecks the projects in the tree, which leaves the shared
            ' selection empty.
            Assert.Empty(PMMain.SelectedProjekts)
        End Using
    End Sub

    <Fact>
    Public Sub ReportChecksOneProjectTechnicallyClosedCompleteAndInTheYears()
        Using boxes As New MessageBoxes()
            Dim rep = OpenReport(500, "1000001", "1000002")
            ' With two projects checked, the cost report is refused with the first message
            ' asserted below. Each later refusal adds the next message in the order of these
            ' clicks.
            Find(Of Button)(rep, "cmdKostenbericht").PerformClick()
            Find(Of ComboBox)(rep, "cbKategorie").SelectedValue = 1
            Find(Of Button)(rep, "cmdAdd").PerformClick()
            Find(Of Button)(rep, "cmdBaukostenreporting").PerformClick()
            ' Opened again with only 1000001 checked. That project is not technically closed, so
            ' the cost report is refused again.
            rep = OpenReport(500, "1000001")
            Find(Of Button)(rep, "cmdKostenbericht").PerformClick()
            rep = OpenReport(500, "1000002")
            ' Gives 1000002 a SAP row carrying the TABG status for 2030. After this, its cost
            ' report runs, and the year 2030 is checked below as the reached end year.
            Ds.ExcecuteNonQuery("insert into t_baup_sap_projekte (projektdefinition, jahr, systemstatus) values ('LH.1000002', 2030, ' TABG')")
            Find(Of Button)(rep, "cmdBaukostenreporting").PerformClick()
            Find(Of Button)(rep, "cmdKostenbericht").PerformClick()
            Assert.Contains("@projects = 1000002", ReportText())
            ' The whole duration reaches the project's costs of 2030.
            Assert.InRange(CInt(Text.RegularExpressions.Regex.Match(ReportText(), "@endyear = (\d+)").Groups(1).Value), 2030, 9999)
            Assert.Equal({"Bitte nur ein Projekt auswählen. ", "Ein Projekt wurde noch nicht technisch abgeschlossen bzw. haben Sie keine entsprechende Berechtigung.",
                          "Technisch noch nicht abgeschlossen. ", "Bezugsgrößen oder Baubeschreibung wurden noch nicht abgeschlossen."}, boxes.Shown)
            rep = OpenReport(100, "1000001")
            Find(Of CheckBox)(rep, "chkJahre").Checked = True
            ' An end year of 2010 leaves the project outside the chosen period, so the comparison
            ' is refused with the message asserted next.
            Find(Of NumericUpDown)(rep, "tbendjahr").Value = 2010
            Find(Of Button)(rep, "cmdBaukostenreporting").PerformClick()
            Assert.Equal("Es befindet sich kein Projekt in diesem Zeitraum.", boxes.Shown.Last())
            ' Without the year filter the comparison opens and stays open.
            Find(Of CheckBox)(rep, "chkJahre").Checked = False
            Find(Of Button)(rep, "cmdBaukostenreporting").PerformClick()
            Assert.Contains("Bericht: Projektskostenvergleich", ReportText())
        End Using
    End Sub

    <Fact>
    Public Sub CostComparisonShowsTheErrorForANonNumericProjectNumber()
        Using boxes As New MessageBoxes()
            ResetData(500)
            ' A project whose number is not numeric makes the comparison fail. Single proves
            ' exactly one box appears, and it names the report.
            Ds.ExcecuteNonQuery("insert into t_baup_projektdaten (projektnr, projektname, rkv_id) values ('P-100', 'Vordach Rathaus', '100001')")
            Find(Of Button)(ShowReport("P-100"), "cmdBaukostenreporting").PerformClick()
            Assert.StartsWith("Fehler beim Report (Projektskostenvergleich)", Assert.Single(boxes.Shown))
        End Using
    End Sub

    <Fact>
    Public Sub OpenDataExportWritesOneRowPerProjectWithNames()
        Using boxes As New MessageBoxes()
            Dim rep = OpenReport(100)
            ' Gives 1000002 a responsible person's number, so its row gets a leader name in the
            ' seventh column.
            Ds.ExcecuteNonQuery("update t_baup_sap_projekte set veranw_pnr='71' where projektdefinition='LH.1000002'")
            ' A project without a responsible person's number adds no leader and does not stop the export.
            Ds.ExcecuteNonQuery("update t_baup_sap_projekte set veranw_pnr=null where projektdefinition='UH.1000001'")
            Find(Of Button)(rep, "cmdOffenDaten").PerformClick()
            ' The export opens in an ExcelWindow whose grid is bound to a DataTable. Row 0 holds
            ' the headers, so the project rows are read from row 1 on.
            Dim cells = DirectCast(Find(Of DataGridView)(OpenForm("ExcelWindow"), "dgCells").DataSource, DataTable)
            Assert.Equal({"Report erfolgreich. "}, boxes.Shown)
            ' Columns are joined with semicolons. 1000001 has an empty leader column because its
            ' number was cleared above.
            Assert.Equal({"1000001;Dachsanierung Rathaus;Nein;Nein;Nein;Nein;;Betreuer, Carl", "1000002;Fenster Rathaus;Nein;Nein;Ja;Nein;Bauleiter, Berta;Betreuer, Carl"},
                         cells.Rows.Cast(Of DataRow).Skip(1).Take(2).Select(Function(r) String.Join(";", r.ItemArray)))
            Assert.Equal("Bauprojektsleiter", cells.Rows(0)(6))
        End Using
    End Sub

    <Fact>
    Public Sub OpenDataExportsAtLevel500LeaveOutProjectsWhoseReadRightCannotBeLookedUp()
        Using boxes As New MessageBoxes()
            For Each b In {"cmdOffenDaten", "cmdOffeneDatenBauleiter"}
                Dim rep = OpenReport(500)
                ' A read right that cannot be looked up removes every project. Only the header
                ' row, beginning with Projektnummer, is left, yet the export still reports
                ' success.
                TORTERIO.HostSettings.Values("Security.Projektmanagement.Read") = "unbekannt"
                Find(Of Button)(rep, b).PerformClick()
                Dim cells = DirectCast(Find(Of DataGridView)(OpenForm("ExcelWindow"), "dgCells").DataSource, DataTable)
                Assert.Equal({"Projektnummer"}, cells.Rows.Cast(Of DataRow).Select(Function(r) r(0)))
            Next
            Assert.Equal({"Report erfolgreich. ", "Report erfolgreich. "}, boxes.Shown)
        End Using
    End Sub

    ''' <summary>Opens Offene Projekte from PMMain at this level and runs act on the dialog while it is shown.</summary>
    Private Shared Sub WithOffeneProjekte(level As Integer, act As Action(Of Form), Optional write As Boolean = True)
        Dim pm = OpenPMMain(level)
        ' The write right is stored as the text True or False.
        TORTERIO.HostSettings.Values("Security.Projektmanagement.Write") = write.ToString()
        Dim err As Exception = Nothing
        ' The click below shows the dialog and only returns once it is closed. A timer started
        ' before the click fires while the dialog is shown, runs act on it and closes it.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Stopped first, so the handler runs only once even if act pumps
                               ' messages.
                               t.Stop()
                               Dim f = OpenForm("FOffeneProjekte")
                               Try
                                   act(f)
                               Catch ex As Exception
                                   ' An exception raised inside the Tick handler would not reach
                                   ' the test. It is kept here and thrown again once the click
                                   ' returns.
                                   err = ex
                               End Try
                               ' Closed even after a failed act, so the click can return.
                               f.Close()
                           End Sub
        t.Start()
        Find(Of Button)(pm, "cmdOffeneProjekte").PerformClick()
        t.Dispose()
        ' ExceptionDispatchInfo rethrows the assertion with its original stack trace.
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    Private Shared Function Rows(grid As DataGridView) As String()
        ' Gives the description of every grid row in display order.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colBeschreibung").Value)).ToArray()
    End Function

    <Fact>
    Public Sub OffeneProjekteListsPerPropertyFiltersAddsAndDeletes()
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.Yes)
            WithOffeneProjekte(100, Sub(f)
                                        Dim grid = Find(Of DataGridView)(f, "dgZusatz")
                                        Dim lieg = Find(Of ComboBox)(f, "cmbLiegenschaft")
                                        ' The first entry stands for all properties, followed by
                                        ' one entry per property.
                                        Assert.Equal({"Alle Liegenschaften", "Bauhof West", "Rathaus Nord", "Schule Süd"}, lieg.Items.Cast(Of DataRowView).Select(Function(r) r("wirtschaftskoerper")))
                                        ' Only two items are listed at first. Schloss tauschen
                                        ' appears only once chkAlleAnzeigen is checked.
                                        Assert.Equal({"Dachrinne prüfen", "Heizung entlüften"}, Rows(grid))
                                        Assert.Equal(2, DirectCast(DirectCast(grid.Columns("colZuweisen"), DataGridViewComboBoxColumn).DataSource, DataTable).Rows.Count)
                                        Assert.Equal("Bauleiter, Berta", grid.Rows(0).Cells("colZuweisen").FormattedValue)
                                        lieg.SelectedValue = "100001"
                                        Assert.Equal({"Dachrinne prüfen"}, Rows(grid))
                                        Find(Of TORTERIO.DataGridFilterBox)(f, "DataGridFilterBox1").SetFiltertext = "schloss"
                                        Find(Of CheckBox)(f, "chkAlleAnzeigen").Checked = True
                                        Assert.Equal({"Schloss tauschen"}, Rows(grid))
                                        ' With property 100001 and all items shown there are two
                                        ' items, and the filter text leaves one, hence "1 / 2".
                                        Assert.Equal("1 / 2", Find(Of Label)(f, "lblFilterCount").Text)
                                        Find(Of TORTERIO.DataGridFilterBox)(f, "DataGridFilterBox1").SetFiltertext = ""
                                        Find(Of TextBox)(f, "tbBeschreibung").Text = "Fenster putzen"
                                        Find(Of Button)(f, "cmdAdd").PerformClick()
                                        ' The added item is appended to the list that is currently
                                        ' shown.
                                        Assert.Equal({"Dachrinne prüfen", "Schloss tauschen", "Fenster putzen"}, Rows(grid))
                                        ' Row 1 is Schloss tauschen. The delete question is
                                        ' answered Yes, so the row goes.
                                        Click(grid, 1, "colDelete")
                                        Assert.Equal({"Dachrinne prüfen", "Fenster putzen"}, Rows(grid))
                                    End Sub)
            Assert.Equal({"Speichern erfolgreich", "Wollen Sie den Eintrag wirklich löschen?", "Löschen erfolgreich"}, boxes.Shown)
        End Using
    End Sub

    Private Shared Function Termine() As String()
        ' Each reminder becomes "refid;date;status;text". to_char keeps only the day, so the time
        ' of day cannot affect the comparison.
        Return Ds.RunQuery("select refid, to_char(datum,'YYYY-MM-DD'), status, text from t_termine order by refid").Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub SavingStoresTheChosenBearbeiterAndSetsTheReminderOfOpenItemsAndAbortsItForFinishedOnes()
        Using boxes As New MessageBoxes()
            WithOffeneProjekte(100, Sub(f)
                                        Dim grid = Find(Of DataGridView)(f, "dgZusatz")
                                        ' Row 0 is assigned a different person through the combo
                                        ' cell.
                                        ChooseInCell(grid, "colZuweisen", 0, "Admin, Anna")
                                        ' Edited as the user does: in the cell's date picker, leaving the edited row for another.
                                        For Each c In {grid.Rows(0).Cells("colErledigtAm"), grid.Rows(1).Cells("colErinnerung")}
                                            ' Each date is set in the cell's date picker. Moving
                                            ' the current cell to the next cell ends the previous
                                            ' edit, as it would for a user.
                                            grid.CurrentCell = c
                                            grid.BeginEdit(True)
                                            DirectCast(grid.EditingControl, DateTimePicker).Value = If(c.RowIndex = 0, New Date(2024, 5, 2), New Date(2024, 6, 3))
                                        Next
                                        ' Leaving the last edited cell commits its value before
                                        ' Save is pressed.
                                        grid.CurrentCell = grid.Rows(0).Cells("colBeschreibung")
                                        Find(Of Button)(f, "cmdSave").PerformClick()
                                        Assert.Equal("Admin, Anna", grid.Rows(0).Cells("colZuweisen").FormattedValue)
                                    End Sub)
            Assert.Equal({"Update erfolgreich."}, boxes.Shown)
            ' The chosen person is stored by personnel number, not by name.
            Assert.Equal("0000001", Ds.GetValue("select bearbeitetvon from t_baup_offene_projekte where beschreibung='Dachrinne prüfen'"))
            ' Row 0 now has a done date, so its reminder is aborted and keeps its old date. Row
            ' 1's reminder takes the new date and stays open.
            Assert.Equal({"1;2024-04-01;abgebrochen;Erinnerung an offenes Projekt Dachrinne prüfen", "2;2024-06-03;offen;Erinnerung an offenes Projekt Heizung entlüften"}, Termine())
        End Using
    End Sub

    ''' <summary>An update or insert the database refuses is no success: Save stays enabled and Schließen refuses to drop the edit; the description to add stays.</summary>
    <Fact>
    Public Sub AFailedUpdateOrAddIsNoSuccess()
        Using boxes As New MessageBoxes()
            Try
                WithOffeneProjekte(100, Sub(f)
                                            ' The constraint is added while the dialog is open, so
                                            ' the loaded rows are still valid.
                                            Ds.ExcecuteNonQuery("alter table t_baup_offene_projekte add constraint anmerkung_kurz check (length(anmerkung) < 20)")
                                            Dim save = Find(Of Button)(f, "cmdSave")
                                            ' "Rinne an der Nordseite undicht" has 30 characters,
                                            ' which the check of fewer than 20 refuses.
                                            EditCell(Find(Of DataGridView)(f, "dgZusatz"), "colAnmerkung", 0, "Rinne an der Nordseite undicht")
                                            save.PerformClick()
                                            Assert.True(save.Enabled)
                                            Find(Of Button)(f, "cmdClose").PerformClick()
                                            ' Closing with a refused edit still pending keeps the
                                            ' form open and shows the unsaved-data message.
                                            Assert.True(f.Visible)
                                            Find(Of TextBox)(f, "tbBeschreibung").Text = "Abfluss im Keller prüfen"
                                            Find(Of ComboBox)(f, "cmbLiegenschaft").SelectedValue = "100002"
                                            ' "Abfluss im Keller prüfen" has 24 characters, so the
                                            ' insert is refused. The text box must keep the
                                            ' description for another try.
                                            Ds.ExcecuteNonQuery("alter table t_baup_offene_projekte add constraint beschreibung_kurz check (length(beschreibung) < 20)")
                                            Find(Of Button)(f, "cmdAdd").PerformClick()
                                            Assert.Equal("Abfluss im Keller prüfen", Find(Of TextBox)(f, "tbBeschreibung").Text)
                                        End Sub)
            Finally
                ' "if exists" lets both drops run even when act failed before a constraint was
                ' added, so later tests see the plain table.
                Ds.ExcecuteNonQuery("alter table t_baup_offene_projekte drop constraint if exists anmerkung_kurz")
                Ds.ExcecuteNonQuery("alter table t_baup_offene_projekte drop constraint if exists beschreibung_kurz")
            End Try
            Assert.DoesNotContain("Update erfolgreich.", boxes.Shown)
            Assert.DoesNotContain("Speichern erfolgreich", boxes.Shown)
            Assert.Contains("Daten wurden noch nicht gespeichert!", boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub AddNeedsDescriptionAndPropertyAndDeleteNeedsWriteRight()
        Using boxes As New MessageBoxes()
            WithOffeneProjekte(600, Sub(f)
                                        Find(Of TextBox)(f, "tbBeschreibung").Text = "Ohne Liegenschaft"
                                        ' No property is chosen. The second Add has a property but
                                        ' an empty description, and both get the same message.
                                        Find(Of Button)(f, "cmdAdd").PerformClick()
                                        Find(Of TextBox)(f, "tbBeschreibung").Text = ""
                                        Find(Of ComboBox)(f, "cmbLiegenschaft").SelectedValue = "100002"
                                        Find(Of Button)(f, "cmdAdd").PerformClick()
                                        ' Without the write right, the grid has no delete column.
                                        Assert.False(Find(Of DataGridView)(f, "dgZusatz").Columns.Contains("colDelete"))
                                    End Sub, write:=False)
            Assert.Equal(2, boxes.Shown.Count)
            Assert.All(boxes.Shown, Sub(m) Assert.Equal("Beschreibung muss ausgefüllt sein bzw. eine Liegenschaft ausgwewählt.", m))
            ' The fixture's three items remain, so neither refused Add inserted a row.
            Assert.Equal("3", Ds.GetValue("select count(*) from t_baup_offene_projekte"))
        End Using
    End Sub
End Class
