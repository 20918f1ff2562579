Imports GarlaRen
Imports TORTERIO.BLL

''' <summary>A project's assignments, each opened from its node below "Dachsanierung Rathaus".</summary>
Public Class AssignmentTests
    Private Shared pm As PMMain

    ''' <summary>Opens the node in a fresh PMMain, or again in the same one (after its project node).</summary>
    Private Shared Function OpenNode(Of T As Control)(text As String, Optional again As Boolean = False) As T
        ' Only a fresh call replaces the shared pm. With again set to True, the PMMain from the
        ' previous fresh call is reused, so the test can go back to the same node and read what
        ' that window now shows.
        If Not again Then pm = OpenPMMain(100)
        Dim tree = Find(Of TreeView)(pm, "trv1")
        ' The node four levels down the first branch is selected before its child. Choosing the
        ' child afterwards is then a real change of selection even when that child was selected
        ' before, as in the again case. Setting SelectedNode to the node already selected raises
        ' no selection events.
        tree.SelectedNode = tree.Nodes(0).Nodes(0).Nodes(0).Nodes(0)
        ' Lets queued window messages run, so whatever the selection triggers has finished before
        ' the next step.
        Application.DoEvents()
        ' Single fails the test here if no child, or more than one child, carries this text.
        tree.SelectedNode = tree.SelectedNode.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = text)
        Application.DoEvents()
        ' Controls.Find matches the Name property across all nested controls. The opened control
        ' must therefore be named after its type, and exactly one such control may be in the
        ' window; an earlier one must be gone.
        Return pm.Controls.Find(GetType(T).Name, True).Cast(Of T).Single()
    End Function

    ''' <summary>Edits a cell as a user does: begin, change, end.</summary>
    Private Shared Sub Edit(dg As DataGridView, col As String, row As Integer, value As Object)
        dg.CurrentCell = dg.Rows(row).Cells(col)
        ' A cell that will not enter edit mode is left unchanged and the helper returns quietly. A
        ' test can then assert that the value stayed as it was, as with the derived and unticked
        ' milestones.
        If Not dg.BeginEdit(True) Then Return
        If TypeOf dg.EditingControl Is DateTimePicker Then
            ' A date cell edits through a DateTimePicker, so the new date goes into the picker,
            ' where a user would pick it.
            DirectCast(dg.EditingControl, DateTimePicker).Value = value
        ElseIf TypeOf dg.EditingControl Is TextBox Then
            dg.EditingControl.Text = value
            ' Setting Text from code is not typing, so the grid is told that the cell is dirty;
            ' otherwise EndEdit may not commit the new text.
            dg.NotifyCurrentCellDirty(True)
        Else
            ' Cells with no editing control, such as a check box cell (Edit(dg, "colChecked", 2,
            ' True)), take the value on the cell itself through IDataGridViewEditingCell.
            DirectCast(dg.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = value
            dg.NotifyCurrentCellDirty(True)
        End If
        ' EndEdit commits the value and raises the grid's end-of-edit events; DoEvents lets their
        ' handlers finish.
        dg.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next modal window with this title.</summary>
    Private Shared Sub WhenOpen(title As String, answer As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, and ShowDialog keeps pumping messages. The
        ' answer therefore runs while the modal window is open, and it must be registered before
        ' the click that opens the window.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' Polls every 50 ms for a visible open form whose title matches
                               ' exactly; until one appears, the tick does nothing and the timer
                               ' keeps running.
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.Text = title)
                               If f Is Nothing Then Return
                               ' The timer is stopped before the answer runs, so the answer runs
                               ' once even if it opens or closes further windows.
                               t.Stop() : t.Dispose()
                               answer(f)
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Choose(title As String, column As String, value As String)
        WhenOpen(title, Sub(f)
                            ' The window with this title must be a HostChooser; DirectCast fails
                            ' the test otherwise.
                            Dim c = DirectCast(f, HostChooser)
                            ' Clears any preselected row first, so OK returns only the wanted row.
                            c.Grid.ClearSelection()
                            ' Matches on the bound row's column, not on the displayed cell;
                            ' exactly one row may hold the value.
                            c.Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) DirectCast(r.DataBoundItem, DataRowView)(column).ToString() = value).Selected = True
                            c.OkButton.PerformClick()
                        End Sub)
    End Sub

    Private Shared Sub SelectRow(dg As DataGridView, index As Integer)
        ' Only the selection changes, not the current cell. DoEvents lets the grid's selection
        ' handlers load the dependent grids.
        dg.ClearSelection()
        dg.Rows(index).Selected = True
        Application.DoEvents()
    End Sub

    Private Shared Sub ShowTab(uc As Control, index As Integer)
        ' Tab indexes as this test uses them on ucProjektZuweisung: 1 plans, 2 users, 3 contacts,
        ' 4 the PIN mask.
        Find(Of TabControl)(uc, "TabControl1").SelectedIndex = index
        Application.DoEvents()
    End Sub

    Private Shared Function Column(dg As DataGridView, name As String) As String()
        ' Convert.ToString gives "" for Nothing and DBNull and "True"/"False" for check boxes, so
        ' assertions compare plain strings.
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray()
    End Function

    Private Shared Function Dates(dg As DataGridView) As String()
        ' Uses the text as displayed. #3/1/2025# shows as "01.03.2025", so the expected strings
        ' are day.month.year.
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("colDueDate").FormattedValue)).ToArray()
    End Function

    <Fact>
    Public Sub GraphicElementsSelectedInTheHostAreAssignedOnceAndRemoved()
        Using New MessageBoxes(DialogResult.Yes)
            Dim uc = OpenNode(Of ucZuweisungRKVIDs)("Zuweisung Grafische Elemente")
            Dim dg = Find(Of DataGridView)(uc, "dgZuweisungen")
            ' Only the keys (element ids) matter here; the values are Nothing. The second
            ' selection repeats 100001001002, and the assertion shows it assigned once.
            pm.SelectedGraphElementsChanged(New TORTERIOCollections.TORTERIOHashArrayList From {{"100001001001", Nothing}, {"100001001002", Nothing}})
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            pm.SelectedGraphElementsChanged(New TORTERIOCollections.TORTERIOHashArrayList From {{"100001001002", Nothing}, {"100001002001", Nothing}})
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            Assert.Equal({"100001001001", "100001001002", "100001002001"}, Column(dg, "colRKVID"))
            ' Deletes row 0, 100001001001; the assertion below checks that the remaining stored
            ' rows carry creator id 1.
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
            ' Registered before the click at the next line that opens the chooser.
            Choose("Firma auswählen", "firma", "Fensterbau Huber")
            Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            ' The company already assigned stays first, and the chosen one is added after it.
            Assert.Equal({"Dachbau Meier GmbH", "Fensterbau Huber"}, Column(dg, "colFirma"))
            ' Clicking a company loads its contacts into the second grid.
            ClickCell(dg, "colFirma", 0)
            Assert.Equal({"Kurz, Klara", "Meier, Max"}, Column(Find(Of DataGridView)(uc, "dgAnsprechpartner"), "colAnsprechperson"))
            ' Row 0 is Dachbau Meier GmbH, so only the newly assigned company remains.
            ClickCell(dg, "colDelete", 0)
            Assert.Equal({"Fensterbau Huber"}, Column(dg, "colFirma"))
        End Using
    End Sub

    <Fact>
    Public Sub MilestonesAreTickedGivenDueDatesAndSaved()
        Using boxes As New MessageBoxes()
            Dim uc = OpenNode(Of ucMilestones)("Meilensteine")
            Dim dg = Find(Of DataGridView)(uc, "dgMilestones")
            ' Four leading spaces mark a sub-milestone listed under the milestone above it.
            Assert.Equal({"Abnahme", "    Vorbegehung", "Baubeginn", "    Baustelleneinrichtung", "    Bauschild aufstellen"}, Column(dg, "colMILESTONE"))
            Edit(dg, "colChecked", 2, True)
            ' Row 2 is Baubeginn. After saving, its two sub-milestones show 15.02.2025 and
            ' 22.02.2025, 14 and 7 days before its 01.03.2025.
            Edit(dg, "colDueDate", 2, #3/1/2025#)
            Find(Of Button)(uc, "cmdSave").PerformClick()
            dg = Find(Of DataGridView)(OpenNode(Of ucMilestones)("Meilensteine", True), "dgMilestones")
            ' Ticking the parent ticked its sub-milestones too; all five come back ticked after
            ' reopening.
            Assert.Equal({"True", "True", "True", "True", "True"}, Column(dg, "colChecked"))
            Assert.Equal({"01.12.2024", "21.11.2024", "01.03.2025", "15.02.2025", "22.02.2025"}, Dates(dg))
            ' Saving asks nothing and reports nothing.
            Assert.Empty(boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub SubMilestonesFollowTheirParentAndChangesAreDiscardedOnlyWhenConfirmed()
        Using boxes As New MessageBoxes(DialogResult.No, DialogResult.Yes)
            Dim uc = OpenNode(Of ucMilestones)("Meilensteine")
            Dim dg = Find(Of DataGridView)(uc, "dgMilestones")
            Edit(dg, "colDueDate", 0, #1/3/2025#)
            Edit(dg, "colDueDate", 1, #2/2/2025#) ' a derived date
            Edit(dg, "colDueDate", 2, #2/2/2025#) ' an unticked milestone
            ' Abnahme moves from 01.12.2024 to 03.01.2025, and Vorbegehung keeps its 10-day offset
            ' (21.11.2024 becomes 24.12.2024). The edits of the derived row and of the unticked
            ' row were not taken, and unticked rows show no date.
            Assert.Equal({"03.01.2025", "24.12.2024", "", "", ""}, Dates(dg))
            Find(Of Button)(uc, "cmdClose").PerformClick()
            ' After the first close the edited date is still shown, so the changes were kept.
            Assert.Equal("03.01.2025", Dates(dg)(0))
            Find(Of Button)(uc, "cmdClose").PerformClick()
            ' After the second close the stored dates are back, so the changes were discarded.
            Assert.Equal({"01.12.2024", "21.11.2024", "", "", ""}, Dates(dg))
            Assert.Equal({"Möchten Sie die Änderungen verwerfen?", "Möchten Sie die Änderungen verwerfen?"}, boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub AGroupGetsCompaniesPlansUsersContactsAndPinMaskThatAreReadBack()
        Using New MessageBoxes()
            ' This setting is set before the control opens, and the control is expected to show a
            ' QR code image.
            TORTERIO.HostSettings.Values("RKVView.WebURL") = "http://localhost/rkvview"
            Dim root = IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_assign_plans")
            ' One folder per property id under the plans root, holding two empty drawing files for
            ' the plan dialog.
            IO.Directory.CreateDirectory(IO.Path.Combine(root, "100001"))
            IO.File.WriteAllText(IO.Path.Combine(root, "100001", "EG.dwf"), "")
            IO.File.WriteAllText(IO.Path.Combine(root, "100001", "OG.pdf"), "")
            Dim uc = OpenNode(Of ucProjektZuweisung)("Projektzuweisungen")
            ' Set on the shared manager before the plan dialog opens, since that dialog lists the
            ' folders below PlansRoot.
            TORTERIO.PlugInLib.PlugInManager.Instance.PlansRoot = root
            Assert.Equal({"Dachbau Meier GmbH"}, Column(Find(Of DataGridView)(uc, "dgFirmen"), "colFirmaName"))
            Assert.NotNull(Find(Of PictureBox)(uc, "pbQrCode").Image)
            WhenOpen("Gruppe hinzufügen", Sub(f)
                                              Find(Of TextBox)(f, "tbGroupName").Text = "Elektro"
                                              Find(Of Button)(f, "cmdOK").PerformClick()
                                          End Sub)
            Find(Of Button)(uc, "btnAddGroup").PerformClick()
            ' Row 1 is the group just added, Elektro; row 0 is Dachdecker, as the read-back at the
            ' end shows.
            SelectRow(Find(Of DataGridView)(uc, "dgZuweisungen"), 1)
            For Each firma In {"Elektro Schmidt KG", "Fensterbau Huber", "Dachbau Meier GmbH"}
                Choose("Firma auswählen", "firma", firma)
                Find(Of Button)(uc, "cmdZuweisung").PerformClick()
            Next
            ' Row 1 is Fensterbau Huber, the second company added, so Elektro keeps Schmidt and
            ' Meier.
            ClickCell(Find(Of DataGridView)(uc, "dgFirmen"), "colDelete", 1)
            ShowTab(uc, 1)
            WhenOpen("Pläne auswählen", Sub(f)
                                            Dim tv = f.Controls.OfType(Of TreeView).Single()
                                            tv.Nodes(0).Checked = True ' a folder is refused
                                            ' The folder's second child is checked; the read-back
                                            ' expects OG.pdf as the only plan, under the property
                                            ' name Rathaus Nord.
                                            tv.Nodes(0).Nodes(1).Checked = True
                                            f.Controls.OfType(Of Button).Single().PerformClick()
                                        End Sub)
            Find(Of Button)(uc, "btnProjekteZuweisen").PerformClick()
            ShowTab(uc, 2)
            WhenOpen("Userauswahl", Sub(f) ClickCell(Find(Of DataGridView)(f, "dgUser"), "colAuswahl", 1))
            Find(Of Button)(uc, "btnUserZuw").PerformClick()
            ShowTab(uc, 3)
            WhenOpen("Ansprechpartnerauswahl", Sub(f) ClickCell(Find(Of DataGridView)(f, "dgAnsp"), "colAuswahl", 2))
            Find(Of Button)(uc, "btnAnspZuw").PerformClick()
            ShowTab(uc, 4)
            Find(Of TextBox)(uc, "tbMaskControl").Text = "1234"
            Find(Of Button)(uc, "btnMCZuw").PerformClick()

            ' Reopens in the same window to read everything back from storage, and reselects the
            ' group because its lists depend on the selected group.
            uc = OpenNode(Of ucProjektZuweisung)("Projektzuweisungen", True)
            Assert.Equal({"Dachdecker", "Elektro"}, Column(Find(Of DataGridView)(uc, "dgZuweisungen"), "colName"))
            SelectRow(Find(Of DataGridView)(uc, "dgZuweisungen"), 1)
            Assert.Equal({"Elektro Schmidt KG", "Dachbau Meier GmbH"}, Column(Find(Of DataGridView)(uc, "dgFirmen"), "colFirmaName"))
            Assert.Equal({"OG.pdf", "Rathaus Nord"}, {Column(Find(Of DataGridView)(uc, "dgPlaene"), "colFMSProjectName").Single(), Column(Find(Of DataGridView)(uc, "dgPlaene"), "colFMSProjectLiegName").Single()})
            Assert.Equal({"Betreuer, Carl"}, Column(Find(Of DataGridView)(uc, "dgUser"), "colName"))
            Assert.Equal({"Schmidt, Sven"}, Column(Find(Of DataGridView)(uc, "dgAnsprechpartner"), "colAnsprechperson"))
            Assert.Equal("1234", Find(Of TextBox)(uc, "tbMaskControl").Text)
        End Using
    End Sub

    <Fact>
    Public Sub GroupsAreRenamedInTheGridButNeverToABlankName()
        Using boxes As New MessageBoxes()
            Dim uc = OpenNode(Of ucProjektZuweisung)("Projektzuweisungen")
            Dim groups = Find(Of DataGridView)(uc, "dgZuweisungen")
            WhenOpen("Gruppe hinzufügen", Sub(f) Find(Of Button)(f, "cmdOK").PerformClick())
            Find(Of Button)(uc, "btnAddGroup").PerformClick()
            Edit(groups, "colName", 0, "Dach und Fach")
            ' A blank name is refused; both the grid and the table keep the previous name.
            Edit(groups, "colName", 0, "")
            Assert.Equal({"Dach und Fach"}, Column(groups, "colName"))
            Assert.Equal("Dach und Fach", Ds.GetValue("select string_agg(name, '|') from t_projekt_gruppen"))
            Assert.Equal({"Der Gruppenname darf nicht leer sein!", "Der Gruppenname darf nicht leer sein!"}, boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub FilterBoxesFilterWhatIsTypedButNeverTheirPlaceholder()
        ' No PMMain is opened here, so the data is reset directly before the two dialogs read Ds.
        ResetData(100)
        For Each f As Form In {New UserAuswahl(Ds), New AnsprechpersonAuswahl(Ds)}
            Using f
                f.Show()
                Dim box = Find(Of TextBox)(f, "txtFilter")
                Dim grid = f.Controls.OfType(Of DataGridView).Single()
                Dim all = grid.Rows.Count
                box.Focus()
                Application.DoEvents()
                ' Focus clears the placeholder, so the box is empty while the user types.
                Assert.Equal("", box.Text)
                box.Text = "Huber"
                ' Filtering follows each change of the text at once. "Huber" matches no user but
                ' one contact.
                Assert.Equal(If(TypeOf f Is UserAuswahl, 0, 1), grid.Rows.Count)
                If TypeOf f Is UserAuswahl Then
                    ' A digit filters users too, leaving only Bauleiter, Berta.
                    box.Text = "7"
                    Assert.Equal({"Bauleiter, Berta"}, Column(grid, "colName"))
                End If
                box.Text = ""
                grid.Focus()
                Application.DoEvents()
                ' Once the box is empty and loses focus, the placeholder returns, and the full row
                ' count shows that it is not used as a filter.
                Assert.Equal("Suchtext hier eingeben...", box.Text)
                Assert.Equal(all, grid.Rows.Count)
            End Using
        Next
    End Sub
End Class
