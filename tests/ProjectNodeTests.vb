Imports GarlaRen
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.PlugInLib

''' <summary>A project's nodes in PMMain's tree (Baubeschreibung, Bezugsgrößen, Dokumente, Kostenübersicht, Plandaten, Projektsabwicklung).</summary>
Public Class ProjectNodeTests
    Private Shared ReadOnly Example As String = IO.Path.Combine(RepoRoot, "stubs", "example")

    ''' <summary>The root of the projects' folders (My.Settings.GBMProjRootPath; GarlaRen's settings class is Friend).</summary>
    Private Shared WriteOnly Property GbmRoot As String
        Set(value As String)
            ' The settings class is not public, so reflection gets its type by name from PMMain's
            ' assembly and reads the shared Default property with Nothing as the target. If the
            ' type name changes, GetType returns Nothing and this line throws.
            Dim settings = GetType(PMMain).Assembly.GetType("GarlaRen.My.MySettings").GetProperty("Default").GetValue(Nothing)
            ' Writing through the SettingsBase indexer changes only the in-memory value, because
            ' nothing here calls Save. Later selections in the same process read the new root.
            DirectCast(settings, System.Configuration.SettingsBase)("GBMProjRootPath") = value
        End Set
    End Property

    ''' <summary>Opens PMMain and selects the project's node (or its sub-node); returns the control shown beside the tree.</summary>
    Private Shared Function Open(level As Integer, projekt As String, Optional subNode As String = Nothing, Optional pnr As String = "0000001") As Control
        ' PlansRoot is set after PMMain opens and before any node is selected.
        ' MissingFoldersAttachNothing uses the same order when it swaps the plans root between
        ' Open and Pick.
        Dim pm = OpenPMMain(level, pnr)
        PlugInManager.Instance.PlansRoot = IO.Path.Combine(Example, "plaene")
        Return Pick(pm, projekt, subNode)
    End Function

    Private Shared Function Pick(pm As PMMain, projekt As String, Optional subNode As String = Nothing) As Control
        ' The tree is searched depth-first through All, and the first ProjektNode with matching
        ' text wins. The sub-node is looked up only among that node's direct children. First
        ' throws when nothing matches, so a misspelled name fails the test at this point rather
        ' than later.
        Dim tree = Find(Of TreeView)(pm, "trv1")
        Dim n = All(tree.Nodes).First(Function(x) TypeOf x Is ProjektNode AndAlso x.Text = projekt)
        tree.SelectedNode = If(subNode Is Nothing, n, n.Nodes.Cast(Of TreeNode).First(Function(x) x.Text = subNode))
        ' Setting SelectedNode starts the tree's selection handling. DoEvents lets queued messages
        ' run before the panel is read.
        Application.DoEvents()
        ' This returns whatever control sits first in the right panel. If the tree refuses to
        ' switch nodes, it is still the previous control, which is how the unsaved-data check
        ' compares with Assert.Same.
        Return Find(Of SplitContainer)(pm, "splMain").Panel2.Controls(0)
    End Function

    Private Shared Function PMOf(c As Control) As PMMain
        ' The method climbs the Parent chain until it reaches the PMMain. The control passed in
        ' must be hosted inside a PMMain; otherwise the chain ends at Nothing and reading Parent
        ' throws.
        While Not TypeOf c Is PMMain
            c = c.Parent
        End While
        ' The loop only exits on a PMMain, so the conversion from Control cannot fail.
        Return c
    End Function

    Private Shared Function All(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Flattens the tree in pre-order, lazily and recursively. A root A with children B (which
        ' holds D) and C yields A, B, D, C.
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(All(n.Nodes)))
    End Function

    Private Shared Function Value(sql As String) As String
        ' Results are compared as strings. The asserts show how booleans, numbers and dates come
        ' back through Ds.
        Return Ds.GetValue(sql)
    End Function

    ''' <summary>A click on a control that has no PerformClick (picture boxes).</summary>
    Private Shared Sub Click(c As Control)
        ' OnClick is protected, so it is invoked through reflection to run the Click handlers as a
        ' user click would. If a handler opens a modal dialog, Invoke returns only after that
        ' dialog closes. An OnDialog timer registered beforehand answers the dialog inside that
        ' dialog's message loop.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into a grid cell and presses Enter (to the next row) as the user does.</summary>
    Private Shared Sub Type(g As DataGridView, row As Integer, col As String, text As String)
        ' BeginEdit(True) selects the cell's whole text, so setting the editing control's Text
        ' replaces the text instead of appending to it. EndEdit then commits and parses it into
        ' the cell value.
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
        ' Moving to the next row leaves the edited row as the Enter key does, so the grid's
        ' row-leave handling runs. A row after the edited one must exist, or Rows(row + 1) throws.
        g.CurrentCell = g.Rows(row + 1).Cells(col)
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next shown dialog of type T (opened with ShowDialog) from a timer on the test thread.</summary>
    Private Shared Sub OnDialog(Of T As Form)(answer As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread, including inside the message loop of
        ' ShowDialog. It can therefore answer a modal dialog while the test code is blocked in the
        ' call that opened it. Every 30 ms it looks for the first visible open form of type T and
        ' keeps polling until one appears.
        Dim tm As New Timer With {.Interval = 30}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Return
                                ' The timer stops before the answer runs, so a tick that arrives
                                ' while the answer pumps messages cannot answer the same dialog
                                ' twice.
                                tm.Stop() : tm.Dispose()
                                answer(f)
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Chooses the persons whose names contain the texts in the host's person picker and presses OK.</summary>
    Private Shared Sub ChoosePersons(ParamArray names As String())
        ' Register this before clicking the picture box that opens the picker, because that click
        ' blocks until the dialog closes. Each row is selected exactly when its name contains any
        ' of the texts, and all other rows are deselected. A substring match can therefore select
        ' more than one person.
        OnDialog(Of HostChooser)(Sub(f)
                                     For Each r As DataGridViewRow In f.Grid.Rows
                                         r.Selected = names.Any(Function(n) r.Cells("name").Value.ToString().Contains(n))
                                     Next
                                     f.OkButton.PerformClick()
                                 End Sub)
    End Sub

    Private Shared Sub Press(c As Control, button As String)
        ' PerformClick raises Click only when the button can be selected (enabled and visible) and
        ' validation of the active control passes. Pressing a disabled cmdSave is therefore a
        ' no-op, which LockedUserCannotSaveTheStatusOfAManualProject relies on.
        Find(Of Button)(c, button).PerformClick()
    End Sub

    ''' <summary>The style CellFormatting gives a grid cell.</summary>
    Private Shared Function Style(g As DataGridView, row As Integer, col As String) As DataGridViewCellFormattingEventArgs
        ' The event arguments are built from the cell's value and a clone of its inherited style,
        ' so handlers that change CellStyle do not touch the grid's shared style. Invoking the
        ' protected OnCellFormatting runs the grid's own handlers. The returned Value and
        ' CellStyle then hold what the grid would paint.
        Dim c = g.Rows(row).Cells(col)
        Dim e As New DataGridViewCellFormattingEventArgs(c.ColumnIndex, row, c.Value, GetType(String), c.InheritedStyle.Clone())
        GetType(DataGridView).GetMethod("OnCellFormatting", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {e})
        Return e
    End Function

    ''' <summary>A plain document in a folder of its own.</summary>
    Private Shared Function Document() As String
        ' The "N" format of a GUID gives 32 hex digits without dashes, so each call gets a fresh
        ' folder and runs cannot collide. The caller deletes the folder afterwards.
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "garlaren-doc-" & Guid.NewGuid().ToString("N"))).FullName
        Dim doc = IO.Path.Combine(dir, "Abnahme.pdf")
        ' The file has a .pdf name but holds plain text. The Dokumente tests only need the file to
        ' exist and to carry the name Abnahme.
        IO.File.WriteAllText(doc, "Abnahmeprotokoll")
        Return doc
    End Function

    Private Shared Function Rows(g As DataGridView, col As String) As String()
        ' This reads FormattedValue, so numbers appear as the user sees them (for example
        ' "1.000,75"). Convert.ToString turns an empty value into "", and Trim removes padding.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(col).FormattedValue).Trim()).ToArray()
    End Function

    <Fact>
    Public Sub BaubeschreibungEditsSavesCategoriesAndCompletes()
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.Yes)
            Dim uc = Open(100, "Dachsanierung Rathaus")
            Assert.IsType(Of ucBaubeschreibung)(uc)
            ' Open uses its default pnr here, which the stock-completion check in the Plandaten
            ' test also expects to see stored.
            Assert.Equal("1000001", Find(Of Label)(uc, "lbProjektnr").Text)
            Assert.Equal("Bauleiter, Berta", Find(Of TextBox)(uc, "tbProjektleiter").Text)
            Assert.Equal("Betreuer, Carl", Find(Of Label)(uc, "lbFmsBearbeiter").Text)
            Dim grid = Find(Of DataGridView)(uc, "dgKagegorie")
            Assert.Equal({"Sanierung"}, Rows(grid, "colKategorie"))
            Dim save = Find(Of Button)(uc, "cmdSave")
            ' Save starts disabled because nothing has been edited yet; each edit below enables
            ' it.
            Assert.False(save.Enabled)

            Find(Of TextBox)(uc, "tbBemerkung").Text = "Dach undicht"
            Find(Of DateTimePicker)(uc, "dtpEnde").Value = New Date(2025, 3, 31)
            ' The picker answer is queued before the click that opens the picker, as ChoosePersons
            ' requires.
            ChoosePersons("Admin", "Referent")
            Click(Find(Of PictureBox)(uc, "IpaBeteiligte"))
            ChoosePersons("Betreuer")
            Click(Find(Of PictureBox)(uc, "imgProjektleiter"))
            Assert.True(save.Enabled)
            ' Unsaved data: the tree does not open another node.
            Dim pm = PMOf(uc)
            ' With unsaved edits the tree keeps the description, so Pick returns the same control.
            ' The first recorded message box is the warning.
            Assert.Same(uc, Pick(pm, "Dachsanierung Rathaus", "Bezugsgrößen"))
            Assert.Contains("Daten sind noch nicht gespeichert.", boxes.Shown(0))

            ' DoEvents lets the combo box's selection handling finish before cmdAddKat reads the
            ' chosen entry, which becomes the grid's second row.
            Find(Of ComboBox)(uc, "cmbLangtext").SelectedValue = 2
            Application.DoEvents()
            Press(uc, "cmdAddKat")
            Assert.Equal({"Sanierung", "Neubau"}, Rows(grid, "colKategorie"))
            Assert.Equal("Halle", grid.Rows(1).Cells("colLookupname").Value)
            Press(uc, "cmdSave")
            Assert.False(save.Enabled)
            ' One concatenated scalar checks all saved fields at once. The participants are stored
            ' as numbers, each followed by ';', and the two dates are stored as yyyyMMdd text
            ' joined by '-'.
            Assert.Equal("Dach undicht|0000001;0000005;|0000006;|20240115-20250331", Value("select bemerkung || '|' || beteiligte || '|' || projektleiter || '|' || projektbeginn || '-' || projektende from t_baup_projektdaten where autoid=1"))
            Assert.Equal("Admin, Anna;Referent, Rolf", Find(Of TextBox)(uc, "tbBeteiligte").Text)

            ' Deleting a category writes to the database at once, without cmdSave. string_agg over
            ' the remaining rows leaves a single id.
            ClickCell(grid, "colDelete", 0)
            Assert.Equal({"Neubau"}, Rows(grid, "colKategorie"))
            Assert.Equal("3", Value("select string_agg(lookupid::text, ',') from t_baup_kategorieprojekt where projektid=1"))

            ' Completing sets the flag, turns the panel green and disables category editing.
            ' cmdQuittierungAufheben reverses the flag and re-enables editing.
            Press(uc, "cmdAbschliessen")
            Assert.Equal("True", Value("select bauleiter_vollstaendig from t_baup_projektdaten where autoid=1"))
            Assert.Equal(Color.Green, Find(Of Panel)(uc, "PBaubeschreibung").BackColor)
            Assert.False(Find(Of Button)(uc, "cmdAddKat").Enabled)
            Press(uc, "cmdQuittierungAufheben")
            Assert.Equal("False", Value("select bauleiter_vollstaendig from t_baup_projektdaten where autoid=1"))
            Assert.True(Find(Of Button)(uc, "cmdAddKat").Enabled)
            ' Once the completion is undone there are no unsaved edits, so the tree does switch,
            ' here to the documents control.
            Assert.IsType(Of ucStammdaten)(Pick(pm, "Dachsanierung Rathaus", "Dokumente"))
        End Using
    End Sub

    <Fact>
    Public Sub ManualProjectSavesSapFieldsAndStatusButNoEmptyName()
        Using New MessageBoxes()
            Dim uc = Open(100, "Turnhalle Schule")
            Dim name = Find(Of TextBox)(uc, "tbBezeichnung")
            Assert.False(name.ReadOnly)
            Assert.Equal("Status auf FREI ändern", Find(Of Button)(uc, "cmdStatus").Text)
            Assert.Equal("26,0 Monate", Find(Of Label)(uc, "lbDauer").Text)
            ' An empty name is rejected on save: the button stays enabled and the stored name is
            ' unchanged.
            name.Text = ""
            Press(uc, "cmdSave")
            Assert.True(Find(Of Button)(uc, "cmdSave").Enabled)
            Assert.Equal("Turnhalle Schule", Value("select projektname from t_baup_projektdaten where projektnr='1000003'"))
            ' cmdClose discards the edit: the name is reloaded and save is disabled again.
            Press(uc, "cmdClose")
            Assert.Equal("Turnhalle Schule", name.Text)
            Assert.False(Find(Of Button)(uc, "cmdSave").Enabled)

            name.Text = "Turnhalle Neubau"
            Find(Of TextBox)(uc, "tbGruppierung").Text = "G9"
            ' The person is chosen through the picker, so the answer must be queued before the
            ' picture-box click.
            ChoosePersons("Referent")
            Click(Find(Of PictureBox)(uc, "imgBauleiter"))
            Press(uc, "cmdStatus")
            Press(uc, "cmdSave")
            Assert.Equal("Turnhalle Neubau", Value("select projektname from t_baup_projektdaten where projektnr='1000003'"))
            ' distinct string_agg over every SAP row of the project returns one entry only when
            ' all rows carry the same name, group, person, status and start. A single value
            ' therefore shows the save wrote each row alike.
            Assert.Equal("Turnhalle Neubau|G9|00000051|FREI|20230501", Value("select string_agg(distinct projektbezeichnung || '|' || gruppierung || '|' || veranw_pnr || '|' || systemstatus || '|' || beginn, ',') from t_baup_sap_projekte where projektdefinition like '%1000003'"))
            Assert.Equal("Referent, Rolf", Find(Of TextBox)(uc, "tbBauleiter").Text)
            ' After switching to FREI the button offers the next status.
            Assert.Equal("Status auf TABG ändern", Find(Of Button)(uc, "cmdStatus").Text)
            ' A successful write reports True.
            Assert.True(Dblayer.UpdateProjektStatus(Ds, "1000003", "FREI"))
            Assert.True(Dblayer.UpdateProjektdatenSAP_Projekte(Ds, "Turnhalle Neubau", "0000005", "G9", False, "", False, "", "1000003", False))
        End Using
    End Sub

    ''' <summary>Baubeschreibung's rights: what loadDaten/LoadBerechtigung leave enabled per level, person and completion.</summary>
    <Theory>
    <InlineData(100, "0000001", False, "AddKat Abschliessen Beginn Beteiligte Aufheben")>
    <InlineData(500, "0000001", False, "AddKat Abschliessen")>
    <InlineData(600, "0000006", False, "AddKat Abschliessen")>
    <InlineData(600, "0000007", False, "")>
    <InlineData(700, "0000007", False, "AddKat Abschliessen Beginn Beteiligte")>
    <InlineData(700, "0000006", False, "")>
    <InlineData(900, "0000005", False, "AddKat Abschliessen Beginn Beteiligte")>
    <InlineData(100, "0000001", True, "Beginn Beteiligte Aufheben")>
    Public Sub BaubeschreibungRightsByLevel(level As Integer, pnr As String, completed As Boolean, expected As String)
        Using New MessageBoxes()
            ResetData(level, pnr)
            ' The flag is set before the control is built, so its loading code already sees a
            ' completed description.
            If completed Then Ds.ExcecuteNonQuery("update t_baup_projektdaten set bauleiter_vollstaendig=true where autoid=1")
            ' The control is hosted in a plain Form rather than PMMain. Show plus DoEvents lets
            ' its load handling run before the checks.
            Dim uc As New ucBaubeschreibung(Ds, "100001", 1)
            Using f As New Form()
                f.Controls.Add(uc)
                f.Show()
                Application.DoEvents()
                Dim shown As New List(Of String)
                ' The expected text is built in this fixed order, so each InlineData string must
                ' list its words in the same order. AddKat and Abschliessen are checked by
                ' Enabled, the rest by Visible.
                If Find(Of Button)(uc, "cmdAddKat").Enabled Then shown.Add("AddKat")
                If Find(Of Button)(uc, "cmdAbschliessen").Enabled Then shown.Add("Abschliessen")
                If Find(Of DateTimePicker)(uc, "dtpBeginn").Visible Then shown.Add("Beginn")
                If Find(Of PictureBox)(uc, "IpaBeteiligte").Visible Then shown.Add("Beteiligte")
                If Find(Of Button)(uc, "cmdQuittierungAufheben").Visible Then shown.Add("Aufheben")
                Assert.Equal(expected, String.Join(" ", shown))
                ' The delete column of the category grid must be visible exactly when categories
                ' may be added.
                Assert.Equal(expected.Contains("AddKat"), Find(Of DataGridView)(uc, "dgKagegorie").Columns("colDelete").Visible)
            End Using
        End Using
    End Sub

    ''' <summary>A site manager who is not the manual project's Bauleiter sees its status button but cannot save a status change.</summary>
    <Fact>
    Public Sub LockedUserCannotSaveTheStatusOfAManualProject()
        Using New MessageBoxes()
            ResetData(700, "0000006")
            Dim uc As New ucBaubeschreibung(Ds, "100002", 3)
            Using f As New Form()
                f.Controls.Add(uc)
                f.Show()
                Application.DoEvents()
                ' The status button still reacts, but cmdSave stays disabled, so the press below
                ' changes nothing.
                Press(uc, "cmdStatus")
                Assert.False(Find(Of Button)(uc, "cmdSave").Enabled)
                Press(uc, "cmdSave")
                ' A single distinct value equal to the seeded status shows that no SAP row of the
                ' project was rewritten.
                Assert.Equal(" TABG", Value("select string_agg(distinct systemstatus, ',') from t_baup_sap_projekte where projektdefinition like '%1000003'"))
            End Using
        End Using
    End Sub

    ''' <summary>An empty responsible person in the SAP rows still loads the status and the lock of a completed description.</summary>
    <Fact>
    Public Sub EmptySapResponsiblePersonStillLoadsStatusAndLock()
        Using boxes As New MessageBoxes()
            ResetData(100)
            Ds.ExcecuteNonQuery("update t_baup_projektdaten set bauleiter_vollstaendig=true where autoid=1")
            ' The subquery ties the update to the project of autoid 1. like '%' || number matches
            ' every projektdefinition that ends with that number.
            Ds.ExcecuteNonQuery("update t_baup_sap_projekte set veranw_pnr='' where projektdefinition like '%' || (select projektnr from t_baup_projektdaten where autoid=1)")
            Dim uc As New ucBaubeschreibung(Ds, "100001", 1)
            Using f As New Form()
                f.Controls.Add(uc)
                f.Show()
                Application.DoEvents()
                Assert.True(Find(Of TextBox)(uc, "tbBemerkung").ReadOnly)
                Assert.NotEqual("", Find(Of Label)(uc, "lbStatus").Text)
            End Using
            ' No error box may appear while the empty person is loaded.
            Assert.Empty(boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub BezugsgroessenShowComputedAreasSaveValuesCompleteAndUndo()
        Using New MessageBoxes()
            Dim uc = Open(100, "Dachsanierung Rathaus", "Bezugsgrößen")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Assert.Equal({"Bruttogrundfläche", "Nettoraumfläche", "Bruttogeschossfläche"}, Rows(g, "colBezeichnung"))
            ' Autowert is computed from the property, not stored. The empty first entry shows that
            ' no gross area value is displayed.
            Assert.Equal({"", "650,50", "1.000,75"}, Rows(g, "colAutowert"))
            Assert.Equal({"", "640,00", ""}, Rows(g, "colEingabewert"))
            ' The input uses a decimal comma, as a user types it. The database reads it back with
            ' a point, as in "4:1250.5".
            Type(g, 0, "colEingabewert", "1250,5")
            Type(g, 1, "colEingabewert", "650,5")
            Press(uc, "cmdSave")
            ' Ordering by lookupid fixes the order. Only the two rows that hold an input value
            ' appear in the result.
            Assert.Equal("4:1250.5,110:650.5", Value("select string_agg(lookupid || ':' || wert, ',' order by lookupid) from t_baup_bezugsgroessen_lookup where projektautoid=1"))
            Press(uc, "cmdAbschliessen")
            Assert.Equal("True", Value("select bezugsgroessen_vollstaendig from t_baup_projektdaten where autoid=1"))
            ' Completion makes the input column read-only, and undoing it makes the column
            ' editable again.
            Assert.True(g.Columns("colEingabewert").ReadOnly)
            Press(uc, "cmdQuittierungAufheben")
            Assert.Equal("False", Value("select bezugsgroessen_vollstaendig from t_baup_projektdaten where autoid=1"))
            Assert.False(g.Columns("colEingabewert").ReadOnly)
        End Using
    End Sub

    ''' <summary>The node of a project deleted meanwhile (by another user) says that it could not be set up.</summary>
    <Fact>
    Public Sub BezugsgroessenOfADeletedProjectReportTheFailure()
        Using boxes As New MessageBoxes()
            Dim pm = OpenPMMain(100)
            ' The project is deleted after PMMain has loaded, so its node is still in the tree
            ' when it is picked.
            Ds.ExcecuteNonQuery("delete from t_baup_projektdaten where projektnr='1000003'")
            Pick(pm, "Turnhalle Schule", "Bezugsgrößen")
            ' Single requires exactly one message box, and it must carry the load-failure text.
            Assert.StartsWith("Fehler beim Laden der Daten. ", boxes.Shown.Single())
        End Using
    End Sub

    ''' <summary>The Autowert areas: gross from the property's current gewerk-61 items, net from its rooms (with air spaces on request).</summary>
    <Fact>
    Public Sub AreasOfAProperty()
        ResetData(100)
        Assert.Equal(1000.75, PMMain.GetBruttoFlaeche(Ds, "100001"))
        Assert.Equal(650.5, PMMain.GetNettoFlaeche(Ds, "100001", False))
        Ds.ExcecuteNonQuery("insert into qrr_luftraum (rkv_id, flaeche) values ('100001-001-0001', 49.5)")
        ' The air space is added only when requested: 650.5 + 49.5 = 700.0.
        Assert.Equal(700.0, PMMain.GetNettoFlaeche(Ds, "100001", True))
        ' A property without matching items yields 0.0 rather than an error.
        Assert.Equal(0.0, PMMain.GetBruttoFlaeche(Ds, "100003"))
    End Sub

    <Fact>
    Public Sub DokumenteListsAddsAndOpensDocuments()
        Using boxes As New MessageBoxes(), xdg As New XdgOpen(5)
            Dim doc = Document()
            Dim uc = Open(100, "Dachsanierung Rathaus", "Dokumente")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Assert.Equal({"Bauvertrag", "Leistungsverzeichnis"}, Rows(g, "colBezeichnung"))
            ' The FDoc answer is queued before cmdAdd opens the dialog. It adds the temporary
            ' file, whose base name "Abnahme" becomes the new row's label.
            OnDialog(Of FDoc)(Sub(f)
                                  f.AddDocument(doc)
                                  f.Close()
                              End Sub)
            Press(uc, "cmdAdd")
            Assert.Equal({"Bauvertrag", "Leistungsverzeichnis", "Abnahme"}, Rows(g, "colBezeichnung"))
            ' The document's program stays open (five seconds here): the click returns before it closes.
            Dim t = Now
            ClickCell(g, "colBezeichnung", 2)
            ' The opened program stays alive for five seconds. Returning within three seconds
            ' shows that the click does not wait for it to exit.
            Assert.InRange((Now - t).TotalSeconds, 0, 3)
            Assert.Equal({doc}, xdg.Opened(1))
            Assert.Empty(boxes.Shown)
            IO.Directory.Delete(IO.Path.GetDirectoryName(doc), True)
        End Using
    End Sub

    ''' <summary>Without write rights a document opens from its file path\label.ext; a missing file is reported.</summary>
    <Fact>
    Public Sub LockedUserOpensDocumentFromItsFile()
        Using boxes As New MessageBoxes(), xdg As New XdgOpen()
            Dim dir = IO.Path.GetDirectoryName(Document())
            Dim pm = OpenPMMain(500)
            ' Every ixdoc row gets the temporary folder as its path. The pdf row is relabelled
            ' Abnahme, so path, label and extension name the file that Document wrote, while the
            ' grid still lists the row as Bauvertrag.
            Ds.ExcecuteNonQuery("update ixdoc set path='" & dir & "', label=case when ext='pdf' then 'Abnahme' else label end")
            ' The write right is switched off after PMMain opens and before the node is picked, so
            ' the documents control loads as read-only.
            TORTERIO.HostSettings.Values("Security.Projektmanagement.Write") = "False"
            Dim g = Find(Of DataGridView)(Pick(pm, "Dachsanierung Rathaus", "Dokumente"), "dgStamm")
            ClickCell(g, "colBezeichnung", Array.IndexOf(Rows(g, "colBezeichnung"), "Leistungsverzeichnis"))
            ' The txt document does not exist in the folder. The message joins folder and file
            ' with a backslash, while the opened pdf path below uses a slash.
            Assert.Equal("Dokument wurde nicht gefunden!" & vbCrLf & dir & "\Leistungsverzeichnis.txt", boxes.Shown.Single())
            ClickCell(g, "colBezeichnung", Array.IndexOf(Rows(g, "colBezeichnung"), "Bauvertrag"))
            Assert.Equal({dir & "/Abnahme.pdf"}, xdg.Opened(1))
            Assert.Single(boxes.Shown)
            IO.Directory.Delete(dir, True)
        End Using
    End Sub

    <Fact>
    Public Sub KostenuebersichtPerYearAndAllYearsSavedForManualProject()
        Using New MessageBoxes()
            Dim uc = Open(100, "Turnhalle Schule", "Kostenübersicht")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Dim jahr = Find(Of NumericUpDown)(uc, "tbJahr")
            ' The decimal literals match NumericUpDown's Decimal properties, so the three values
            ' compare as one array.
            Assert.Equal({2023D, 2024D, 2024D}, {jahr.Minimum, jahr.Maximum, jahr.Value})
            Assert.Equal({"LIG-Projekte     bud.wirksame Summe", "PRO UH.1000003 Turnhalle Schule", "Unterhalt Halle", "GBM-Projekte     bud.wirksame Summe", "PRO LH.1000003 Turnhalle Schule", "Turnhalle", "100 Hallenboden",
                          "Summe LIG und GBM-Projekte   bud.wirksame Summe", "PRO 0 Turnhalle Schule"}, Rows(g, "colIdentifikation").Take(9))
            Assert.Equal("44", Style(g, 6, "colSchaetzkostenProzent").Value.ToString())
            ' The row colours are read through the grid's own CellFormatting handlers and compared
            ' as lowercase HTML colour codes.
            Assert.Equal({"#fbc36e", "#f0f008", "#fefeb8"}, {0, 5, 6}.Select(Function(r) ColorTranslator.ToHtml(Style(g, r, "colBudget").CellStyle.BackColor).ToLower()))
            Assert.Equal("64.500,00", Find(Of TextBox)(uc, "tbTextbox2").Text)
            Assert.False(g.ReadOnly)

            ' Row 6 is the "100 Hallenboden" element, and its budget is stored for the year
            ' currently selected.
            Type(g, 6, "colBudget", "52000")
            Find(Of TextBox)(uc, "tbTextbox1").Text = "250000"
            Press(uc, "cmdSave")
            ' The budget is checked as text with a decimal comma.
            Assert.Equal("52000,00", Value("select budget from t_baup_sap_projekte where psp_element_identifikation='LH.1000003.100' and jahr=2024"))
            Assert.Equal("250000,00", Value("select schaetzkosten from t_baup_projektstammdaten_kosten where projektnr='1000003'"))

            ' Changing the year reloads the grid, and DoEvents lets that reload run before the
            ' assert.
            jahr.Value = 2023
            Application.DoEvents()
            Assert.Equal("200.000,00", g.Rows(5).Cells("colBudget").FormattedValue)
            ' With all years checked, the labels switch to the totals rows and the sums cover
            ' every year.
            Find(Of CheckBox)(uc, "chkKosten").Checked = True
            Application.DoEvents()
            Assert.Equal({"LIG-Projekte Gesamt     bud.wirksame Summe", "PRO  Turnhalle Schule", "Unterhalt Halle", "GBM-Projekte Gesamt      bud.wirksame Summe"}, Rows(g, "colIdentifikation").Take(4))
            Assert.Equal("320.000,00", g.Rows(5).Cells("colBudget").FormattedValue)
            Assert.Equal("164.000,00", Find(Of TextBox)(uc, "tbTextbox2").Text)

            Press(uc, "cmdSchnelleUebersicht")
            ' Single requires exactly one open report window.
            Dim rep = Application.OpenForms.OfType(Of FReports)().Single()
            Assert.Contains("Projektskostenbericht", rep.ReportText)
            Assert.Contains("@projects = 1000003", rep.ReportText)
            rep.Close()
            ' The grid of the other project opens read-only.
            Assert.True(Find(Of DataGridView)(Pick(PMOf(uc), "Dachsanierung Rathaus", "Kostenübersicht"), "dgStamm").ReadOnly)
        End Using
    End Sub

    ''' <summary>The cost overview's rows per path: '' in a column another branch makes numeric reads 0, as on SQL Server.</summary>
    <Theory>
    <InlineData("LH", False, "UH::0,UH::2024,LH::0,LH::2024,LH::2024")>
    <InlineData("UH", False, "UH::0,UH::2024,LH::0,LH::2024,LH::2024")>
    <InlineData("beide", False, "UH:0:0,UH:0:2024,LH:0:0,LH:0:2024,LH:0:2024,Ges:1:0,Ges:0:2024,Ges:0:2024,Ges:11:2024")>
    <InlineData("beide", True, "AlleUH:1:0,AlleUH:0:0,AlleLH:1:0,AlleLH:0:0,AlleLH:11:0,AlleGes:1:0,AlleGes:0:0,AlleGes:0:0,AlleGes:11:0")>
    Public Sub KostenuebersichtRowsPerPath(path As String, allYears As Boolean, expected As String)
        ResetData(100)
        Dim dt = Dblayer.GetKostenuebersicht(Ds, "1000003", path, "2024", allYears)
        ' Each row is reduced to unterscheidung:laenge:jahr. An empty laenge leaves two colons in
        ' a row, as in "UH::0".
        Assert.Equal(expected, String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r("unterscheidung") & ":" & r("laenge") & ":" & r("jahr"))))
    End Sub

    ''' <summary>Costs of a project that is not technically completed (TABG) are hidden below the administrator.</summary>
    <Theory>
    <InlineData(100, "Dachsanierung Rathaus", True)>
    <InlineData(500, "Dachsanierung Rathaus", False)>
    <InlineData(500, "Turnhalle Schule", True)>
    <InlineData(700, "Dachsanierung Rathaus", False)>
    <InlineData(700, "Turnhalle Schule", True)>
    Public Sub KostenuebersichtHiddenUntilTechnicallyCompleted(level As Integer, projekt As String, shown As Boolean)
        Using New MessageBoxes()
            ' Every case uses the same person. Only level and project decide visibility, and the
            ' grid and the notice label are always opposites.
            Dim uc = Open(level, projekt, "Kostenübersicht", "0000007")
            Assert.Equal(shown, Find(Of DataGridView)(uc, "dgStamm").Visible)
            Assert.Equal(Not shown, Find(Of Label)(uc, "lbAusgabetext").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub PlandatenAddEditDeleteCompleteStockAndPlanFiles()
        Using New MessageBoxes(DialogResult.Yes)
            Dim uc = Open(100, "Dachsanierung Rathaus", "Plandaten")
            Dim node = Find(Of TreeView)(PMOf(uc), "trv1").SelectedNode
            ' Removing node.Level + 1 leading characters from the TreeText entries leaves one
            ' extra space on entries one level deeper, as with " Detail Traufe.pdf" under
            ' "Details".
            Assert.Equal({"Details", " Detail Traufe.pdf", "Dachaufsicht.dwf", "Grundriss EG.pdf", "Foto Dach.jpg"}, TreeText(node.Nodes).Select(Function(t) t.Substring(node.Level + 1)))
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Assert.Equal({"Bestandspläne Dach", "Ausführungsplan Dach"}, Rows(g, "colBezeichnung"))

            Find(Of TextBox)(uc, "tbTextbox1").Text = "Schnitt A-A"
            Find(Of TextBox)(uc, "tbTextbox2").Text = "Entwurf"
            Find(Of DateTimePicker)(uc, "dtpKosten").Value = New Date(2024, 5, 20)
            Press(uc, "cmdAdd")
            ' The date is stored with a midnight time part.
            Assert.Equal("2024-05-20 00:00:00|Entwurf", Value("select datum || '|' || bemerkung from t_baup_plandaten where bezeichnung='Schnitt A-A'"))
            Type(g, 0, "colBezeichnung", "Bestandspläne Dach und Traufe")
            Press(uc, "cmdSave")
            ' Renaming a plan keeps its stored date.
            Assert.Equal("01.02.2024", Value("select datum from t_baup_plandaten where bezeichnung='Bestandspläne Dach und Traufe'"))
            ' The row is looked up by name because the grid order after the insert is not fixed.
            ClickCell(g, "colDelete", Array.IndexOf(Rows(g, "colBezeichnung"), "Ausführungsplan Dach"))
            ' Sorting makes the check independent of the grid's row order.
            Assert.Equal({"Bestandspläne Dach und Traufe", "Schnitt A-A"}, Rows(g, "colBezeichnung").OrderBy(Function(x) x))

            Press(uc, "cmdAbschliessen")
            Assert.Equal("True", Value("select plandaten_vollstaendig from t_baup_projektdaten where autoid=1"))
            Press(uc, "cmdQuittierungAufheben")
            Assert.Equal("False", Value("select plandaten_vollstaendig from t_baup_projektdaten where autoid=1"))
            Press(uc, "cmdAbschliessenBestand")
            ' Stock completion stores the current user's pnr, and undoing it clears the value to
            ' an empty string.
            Assert.Equal("0000001", Value("select plandaten_bestand from t_baup_projektdaten where autoid=1"))
            Assert.Contains("Admin, Anna", Find(Of Label)(uc, "lbTextAbstimmungBestand").Text)
            Press(uc, "cmdAufhebenBestand")
            Assert.Equal("", Value("select plandaten_bestand from t_baup_projektdaten where autoid=1"))
        End Using
    End Sub

    <Fact>
    Public Sub ProjektsabwicklungAttachesTheProjectFolder()
        Using New MessageBoxes()
            ' GbmRoot must be set before the node is selected so that the project's folder is
            ' found.
            GbmRoot = IO.Path.Combine(Example, "gbm")
            Dim uc = Open(100, "Dachsanierung Rathaus", "Projektsabwicklung")
            Assert.True(Find(Of Label)(uc, "lbAusgabetext").Visible)
            Dim node = Find(Of TreeView)(PMOf(uc), "trv1").SelectedNode
            Assert.Equal({"Protokolle", " Protokoll 2024-02-12.txt", "Angebot Dachdecker.pdf"}, TreeText(node.Nodes).Select(Function(t) t.Substring(node.Level + 1)))
            ' Each attached file node keeps its full path in Tag.
            Assert.EndsWith("Angebot Dachdecker.pdf", node.Nodes(1).Tag.ToString())
        End Using
    End Sub

    ''' <summary>Without a project folder (plans or GBM) the node stays empty and its control is shown; the plan folder
    ''' of another project whose number contains this one's is not this project's.</summary>
    <Fact>
    Public Sub MissingFoldersAttachNothing()
        Dim root = IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_plaene_" & Guid.NewGuid().ToString("N"))
        ' Only a folder of another project exists. Its name contains this project's number, so the
        ' plans node must not pick it up through a substring match.
        Dim other = IO.Path.Combine(root, "100002", "PLANARCHIV", "PROJEKTSPLAENE", "FMS10000031")
        IO.Directory.CreateDirectory(other)
        IO.File.WriteAllText(IO.Path.Combine(other, "Fremd.pdf"), "Plan")
        Using boxes As New MessageBoxes()
            GbmRoot = IO.Path.Combine(Example, "plaene")
            Dim pm = PMOf(Open(100, "Turnhalle Schule"))
            ' The plans root is swapped after PMMain opens and before the two nodes are picked.
            PlugInManager.Instance.PlansRoot = root
            For Each n In {"Plandaten", "Projektsabwicklung"}
                Dim uc = Pick(pm, "Turnhalle Schule", n)
                ' The heading shows the node name, proving the control is displayed even though no
                ' folder was attached.
                Assert.Equal(n, Find(Of Label)(uc, "lbUeberschrift").Text)
                Assert.Empty(Find(Of TreeView)(pm, "trv1").SelectedNode.Nodes)
            Next
            Assert.Empty(boxes.Shown)
        End Using
        ' The temporary plans root is removed after the Using block ends.
        IO.Directory.Delete(root, True)
    End Sub
End Class
