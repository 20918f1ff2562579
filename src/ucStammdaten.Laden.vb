' Sets up the shared master-data control for whichever mode is in m_Mode when the control loads.
' The load handler first sets defaults, then picks a mode branch that relabels the input fields,
' shows or hides controls, resizes table-layout rows and calls one LoadStruktur method. Each
' LoadStruktur method adds the grid columns for its mode to dgStamm and registers the grid once
' its columns exist. After the branch, the handler applies the search parameter to the filter box,
' loads the data, applies permissions and only then attaches the year handler. Every method
' catches its own exceptions and reports them in a critical message box, so a failure leaves the
' control partly set up instead of stopping the load.
Imports GarlaRen.PMMain
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.RKVView.CommonUIControls.Tools

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

#Region "Private Datendefinitionen"

#End Region

    Private Sub ucStammdaten_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' Save and close start disabled; nothing in this handler turns them back on.
            cmdSave.Enabled = False
            cmdClose.Enabled = False

            ' Row 6 starts collapsed to zero height; only the project-bound Bezugsgroessen branch
            ' and the Plandaten branch reopen it, to 110.
            TableLayoutPanel1.RowStyles(6).SizeType = SizeType.Absolute
            TableLayoutPanel1.RowStyles(6).Height = 0

            ' tbJahr holds the year by default, but the Kategorien and Bezugsgroessen branches
            ' reuse the same control as a priority field.
            tbJahr.Text = Now.Year
            lbNumUpDownJahr.Text = "Jahr"
            lbFilter.Text = ""

            ' The project number is looked up only for a positive project ID; with zero or a
            ' negative ID, m_ProjektNr keeps whatever value it already had.
            If m_projektID > 0 Then
                ' GetProjektNr returns a row-like object, and only its Projektnr field is kept.
                m_ProjektNr = Dblayer.GetProjektNr(m_datasource, m_projektID)("Projektnr")
            End If


            cmdAdd.Text = "hinzufügen"
            cmdAdd.Width = 75

            '----------------------Freigaben----------------------
            If m_Mode = PMMain.ModeEnum.Indexverwaltung Then

                ' Builds the grid columns before the fields are relabeled; setzenVonJahrMonat is
                ' called afterwards, once the year and month fields are in place.
                LoadStrukturIndexverwaltung()

                ' The six flags passed to EinAusblendenTextboxen follow the same order in every
                ' branch, so each mode shows its own set of input fields through one helper.
                EinAusblendenTextboxen(True, True, True, False, False, False)

                lbUeberschrift.Text = "Index - Datenerfassung"
                lbTextbox1.Text = "Baukostenindex"
                lbNumUpDownMonat.Text = "Monat"

                setzenVonJahrMonat()
                cmdSchnelleUebersicht.Visible = True

            ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then

                LoadStrukturIndexGrunddatenverwaltung()

                ' Shows only the first and fifth input fields; the labels for the year and for
                ' Bezeichnung are set below.
                EinAusblendenTextboxen(True, False, False, False, True, False)

                lbUeberschrift.Text = "Index-Grunddaten"
                lbNumUpDownJahr.Text = "Jahr"

                lbTextbox3.Text = "Bezeichnung"
                tbTextbox3.Width = 150


            ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then

                LoadStrukturKategorien()
                EinAusblendenTextboxen(True, False, True, True, False, True)
                lbUeberschrift.Text = "Kategorien"
                lbNumUpDownJahr.Text = "Priorität"

                ' Minimum and Maximum are set before Text, so the next priority is read against
                ' the 1 to 500 range and not the year range. For any current year above 500,
                ' setting Maximum clamps the year value down to 500 before the priority replaces
                ' it.
                tbJahr.Minimum = 1
                tbJahr.Maximum = 500
                ' The next free priority comes from the T_BAUP_KATEGORIEN table, so a new category
                ' is suggested at the end of the existing order.
                tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_KATEGORIEN")

                lbTextbox1.Text = "Kurztext"
                tbTextbox1.Width = 50
                lbTextbox2.Text = "Langtext"
                tbTextbox2.Width = 150
                lbTextbox4.Text = "Beschreibung"
                tbTextBox4.Width = 150

            ElseIf m_Mode = PMMain.ModeEnum.NichtZugewieseneProjekte Then
                '----------------Temporär Übersicht -------------

            ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then

                LoadStrukturBezugsgroessen()

                ' A project ID of zero means the general list of reference quantities is being
                ' maintained; any other ID switches to entering values for that one project.
                If m_projektID = 0 Then
                    EinAusblendenTextboxen(True, False, True, False, False, False)

                    ' Without a project there are no automatic or entered values to show, so both
                    ' value columns are hidden and the year field serves as the priority.
                    dgStamm.Columns("colAutowert").Visible = False
                    dgStamm.Columns("colEingabewert").Visible = False

                    lbNumUpDownJahr.Text = "Priorität"
                    tbJahr.Minimum = 1
                    tbJahr.Maximum = 500
                    ' Same next-priority lookup as for categories, but against the T_BAUP_LOOKUP
                    ' table.
                    tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_LOOKUP")

                    lbUeberschrift.Text = "Bezugsgrößenverwaltung"
                Else
                    ' For a single project, rows 2 and 3 are collapsed and row 6 is opened to 110,
                    ' which makes room for the confirmation text in lbTextAbstimmung.
                    TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Absolute
                    TableLayoutPanel1.RowStyles(2).Height = 0
                    TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Absolute
                    TableLayoutPanel1.RowStyles(3).Height = 0

                    Panel2.BackColor = System.Drawing.Color.Transparent

                    EinAusblendenTextboxen(False, False, False, False, False, False)
                    cmdAdd.Visible = False

                    TableLayoutPanel1.RowStyles(6).SizeType = SizeType.Absolute
                    TableLayoutPanel1.RowStyles(6).Height = 110

                    lbTextAbstimmung.Text = "Die Bezugsgrößeneingabe wurde ordnungsgemäß " &
                        "durchgeführt, sodaß diese zu Auswertungsmöglichkeiten freigegeben " &
                        "werden."

                    lbUeberschrift.Text = "Bezugsgrößen"

                    ' In project mode only the value columns stay editable; the names and
                    ' priorities come from the general list and are locked.
                    dgStamm.Columns("colBezeichnung").ReadOnly = True
                    dgStamm.Columns("colPrioritaet").ReadOnly = True

                End If

                lbTextbox1.Text = "Bezeichnung"
                lbTextbox2.Text = "Wert"

            ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                LoadStrukturKostenuebersicht()
                EinAusblendenTextboxen(True, False, True, True, False, False)
                lbUeberschrift.Text = "Kostenübersicht"
                ' The combo box stays hidden here, but "Alle" is still selected so any code that
                ' reads it sees the unfiltered choice.
                cbKostenLhUh.Visible = False
                cbKostenLhUh.SelectedItem = "Alle"
                chkKosten.Visible = True
                cmdAdd.Visible = False
                Panel2.Visible = False
                cmdSchnelleUebersicht.Visible = True
                lbTextbox1.Text = "Geschätzte Kosten"
                lbTextbox2.Text = "Tatsächliche Kosten"
                ' The handler is attached in code and only in this mode, so typing into the first
                ' text box reacts only on the cost overview.
                AddHandler tbTextbox1.TextChanged, AddressOf tbTextbox1_TextChanged
                ' Adding the labels and text boxes to FlowLayoutPanel1 moves them out of their
                ' previous parent, so they are laid out in a row in the order they are added.
                FlowLayoutPanel1.Controls.Add(lbTextbox1)
                FlowLayoutPanel1.Controls.Add(tbTextbox1)
                FlowLayoutPanel1.Controls.Add(lbTextbox2)
                ' The actual-cost field is display only; only the estimated-cost field accepts
                ' input.
                tbTextbox2.ReadOnly = True
                FlowLayoutPanel1.Controls.Add(tbTextbox2)

            ElseIf m_Mode = PMMain.ModeEnum.Dokumente Then
                lbUeberschrift.Text = "Übersicht der Dokumente"
                EinAusblendenTextboxen(False, False, False, False, False, False)
                cmdAdd.Visible = True
                cmdAdd.Text = "Dokumente hinzufügen"
                cmdAdd.Width = 150
                ' Right-to-left flow puts the wider "Dokumente hinzufügen" button at the right
                ' edge of the panel.
                FlowLayoutPanel1.FlowDirection = FlowDirection.RightToLeft
                Panel2.Visible = False
                LoadStrukturDokumente()
            ElseIf m_Mode = PMMain.ModeEnum.Projektdaten Then
                lbUeberschrift.Text = "Übersicht der Projekte"
                EinAusblendenTextboxen(False, False, False, False, False, False)
                cmdAdd.Visible = False
                Panel2.Visible = False
                LoadStrukturProjektuebersicht()
            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                lbUeberschrift.Text = "Plandaten"
                ' The third field is switched on but its text box is hidden again, so the date
                ' picker takes its place under the "Datum" label.
                EinAusblendenTextboxen(False, False, True, True, True, False)
                lbTextbox3.Text = "Datum"
                tbTextbox3.Visible = False
                dtpKosten.Visible = True
                dtpKosten.Value = Now()
                lbTextbox1.Text = "Bezeichnung"
                lbTextbox2.Text = "Bemerkung"

                tbTextbox1.Width = 200
                tbTextbox2.Width = 200

                LoadStrukturPlandaten()
                '----oberer Bereich soll etwas größer sein, da Bemerkungsfeld sonst kaum sichtbar.
                TableLayoutPanel1.RowStyles(6).SizeType = SizeType.Absolute
                ' Row 6 gets a fixed 110 so the remark field has enough height to be read.
                TableLayoutPanel1.RowStyles(6).Height = 110
            ElseIf m_Mode = PMMain.ModeEnum.Projektsabwicklung Then


                lbUeberschrift.Text = "Projektsabwicklung"

                EinAusblendenTextboxen(False, False, False, False, False, False)

                cmdAdd.Visible = False
                Panel2.Visible = False
                ' In this mode the control shows only an information text, no grid structure; row
                ' 2 is made 700 tall to hold that text.
                lbAusgabetext.Visible = True
                lbAusgabetext.Text = "In diesem Menüpunkt werden über ein gesondertes Recht die Projektsabwicklungsdaten der Gruppe Bautechnik," + Environment.NewLine + Environment.NewLine +
                    "Abteilung Gebäude- und Beschaffungs-Management angezeigt. " + Environment.NewLine + Environment.NewLine +
                    Environment.NewLine + Environment.NewLine +
                    "Aktivieren Sie bitte im Projektsbaum(links) die Explorerstruktur zum Öffnen der Dokumente." +
                    Environment.NewLine + Environment.NewLine +
                    Environment.NewLine + "Sollten Sie keine Berechtigung besitzen, wenden Sie sich bitte per Ansuchen an die Abteilung GBM (abteilung@verwaltung.example). "
                TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Absolute
                TableLayoutPanel1.RowStyles(2).Height = 700

            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel1 OrElse m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel0 OrElse m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel2 Then
                lbUeberschrift.Text = "Übersicht der Knoten"
                EinAusblendenTextboxen(False, False, False, False, False, False)

                cmdAdd.Visible = False

                LoadStrukturKnotenuebersicht()
            ElseIf m_Mode = PMMain.ModeEnum.Referatsleitung Then
                EinAusblendenTextboxen(False, False, False, False, False, False)
                cmdAdd.Visible = True
                cmdAdd.Text = "Mitarbeiter Zuweisung"
                cmdAdd.Width = "150"

                lbUeberschrift.Text = "Referatsleitung verwalten"
                ' The cost combo box is reused as the picker for the department head;
                ' LoadComboReferatsleiter fills it after the grid structure is built.
                cbKostenLhUh.Visible = True
                cbKostenLhUh.Width = 150
                lbTextbox3.Visible = True
                lbTextbox3.Text = "Referatsleitung "
                LoadStrukturReferatsleitung()
                LoadComboReferatsleiter()

            End If
            '----------------------Freigaben----------------------
            If pSuchparameter <> String.Empty Then
                ' A search parameter passed in replaces the placeholder text; only node level 0
                ' applies it to the list straight away through FillList.
                txtFilter.Text = pSuchparameter
                If m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel0 Then
                    FillList(txtFilter.Text)
                End If
            Else

                ' With no search parameter, the filter box shows the resource placeholder text and
                ' not an empty string.
                txtFilter.Text = My.Resources.strFilterBox
            End If

            ' Loaddaten is always called with an empty filter, whatever text the filter box now
            ' shows.
            Loaddaten("")

            ' Permissions are applied after the data is loaded, so they act on the controls in
            ' their final state.
            LoadBerechtigung()

            ' The year handler is attached last, so the values assigned to tbJahr during loading
            ' do not raise it.
            AddHandler tbJahr.ValueChanged, AddressOf tbJahr_ValueChanged

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub LoadComboReferatsleiter()
        Try
            ' The left join keeps department-head rows that have no matching person, and their
            ' display identifier is then null. rtrim removes padding from the identifier so the
            ' list sorts and displays cleanly.
            Dim strSQL As String = "select a.autoid, rtrim(t_fms_person.ident) as ident from T_BAUP_REFERATSLEITER a left join t_fms_person on a.ReferatsleiterPNR=t_fms_person.pnr order by ident"
            Dim dt As DataTable = m_datasource.RunQuery(strSQL)
            ' ValueMember and DisplayMember are set before DataSource, so the binding uses the
            ' autoid key and the identifier from its first assignment.
            cbKostenLhUh.ValueMember = "autoid"
            cbKostenLhUh.DisplayMember = "ident"
            cbKostenLhUh.DataSource = dt
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Referatsleiter. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LoadStrukturIndexverwaltung()
        Try

            ' Column order here is display order: year, month, index and annual average. Only the
            ' index column has False as the first boolean argument, which sets it apart from the
            ' other three.
            AddTextboxColumnToDG(dgStamm, "colJahr", "Jahr", "jahr", 4, 40, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colMonat", "Monat", "monat", 4, 50, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colIndex", "Baukostenindex", "baukostenindex", 10, 120, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colDurchschnitt", "Jahresdurchschnitt", "Jahresdurchschnitt", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleRight)

            ' The untitled column with Fill mode takes up the remaining width, so the delete
            ' column after it sits at the right edge.
            AddTextboxColumnToDG(dgStamm, "collFill", "", "", 10, 10, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            dgAddDeleteColumn(dgStamm)

            ' The autoid column comes after the delete column and has False as the second boolean
            ' argument, unlike the visible columns before it; it carries the record key for each
            ' row.
            AddTextboxColumnToDG(dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

            ' The grid is registered only after every column has been added, so the registration
            ' covers the complete structure.
            DataGridViewServiceProvider.Register(dgStamm)


        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub
    Private Sub LoadStrukturIndexGrunddatenverwaltung()
        Try
            ' The description column uses Fill mode and comes first, so it takes the spare width
            ' ahead of the year and factor columns.
            AddTextboxColumnToDG(dgStamm, "colBezeichnung", "Bezeichnung", "bezeichnung", 250, 200, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colJahr", "Jahr", "jahr", 4, 40, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' The linking-factor column is right-aligned like other numeric values, and its first
            ' boolean argument is False, like the description column.
            AddTextboxColumnToDG(dgStamm, "colFaktor", "Verkettungsfaktor", "faktor", 10, 130, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleRight)
            dgAddDeleteColumn(dgStamm)
            AddTextboxColumnToDG(dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            DataGridViewServiceProvider.Register(dgStamm)

        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    Private Sub LoadStrukturKategorien()
        Try
            ' The priority column comes first, which matches the next-priority suggestion set up
            ' in the load handler.
            AddTextboxColumnToDG(dgStamm, "colPrioritaet", "Priorität", "prioritaet", 10, 20, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colKurztext", "Kurztext", "kurztext", 50, 70, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colLangtext", "Langtext", "langtext", 250, 160, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colBeschreibung", "Beschreibung", "beschreibung", 250, 200, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' The menu-contents column is bound to menuinhalte and, like the description column,
            ' uses Fill mode, so the two share the leftover width.
            AddTextboxColumnToDG(dgStamm, "colinhalte", "Pulldownmenüinhalte", "menuinhalte", 300, 300, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' Categories get both an edit column and a delete column, while the other grid
            ' structures in this file add only a delete column.
            dgAddEditColumn(dgStamm)
            dgAddDeleteColumn(dgStamm)
            AddTextboxColumnToDG(dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            ' The trailing lookup-type and count columns are bound to Lookuptyp and cnt, with
            ' False as the second boolean argument like autoid.
            AddTextboxColumnToDG(dgStamm, "colLookupTypId", "Lookuptyp", "Lookuptyp", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colAnzahl", "colAnzahlvorhandene", "cnt", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

            DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub LoadStrukturBezugsgroessen()
        Try

            ' colPrioritaet and colBezeichnung are the columns the load handler locks in project
            ' mode, and colAutowert and colEingabewert are the ones it hides without a project, so
            ' these names must stay in step with it.
            AddTextboxColumnToDG(dgStamm, "colPrioritaet", "Priorität", "prioritaet", 250, 70, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colBezeichnung", "Bezeichnung", "lookupeintrag", 250, 280, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colAutowert", "Autowert", "autowert", 80, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colEingabewert", "Eingabewert", "wert", 80, 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)

            dgAddDeleteColumn(dgStamm)

            ' The lookup, record, project and count keys follow the delete column, so each row
            ' keeps its identifiers next to the displayed values.
            AddTextboxColumnToDG(dgStamm, "colLookupId", "lookupid", "lookupid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colProjektAutoId", "Projektautoid", "projektautoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colAnzahl", "count", "cnt", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)


            DataGridViewServiceProvider.Register(dgStamm)

        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub


    Private Sub LoadStrukturKostenuebersicht()
        Try
            ' The identification column is bound to anzeige_tiefe, and a second column further
            ' down is bound to PSP_Element_Identifikation.
            AddTextboxColumnToDG(dgStamm, "colIdentifikation", "Identifikation", "anzeige_tiefe", 250, 240, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colProjektbezeichnung", "Projektbez", "projektbezeichnung", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colBudget", "Budget", "budget", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colBudgetConvert", "BudgetConv", "budgetconvert", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)


            AddTextboxColumnToDG(dgStamm, "colSchaetzkosten", "Schätzkosten", "schaetzkosten", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' The percentage columns are passed an empty field name, unlike their neighbors, so
            ' they take no value from a data field of their own.
            AddTextboxColumnToDG(dgStamm, "colSchaetzkostenProzent", "%", "", 15, 35, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)

            AddTextboxColumnToDG(dgStamm, "colAuftragsstand", "Auftragsstand", "auftragsstand", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colObligo", "Obligo", "obligo", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colzuVergeben", "zu vergeben", "zu_vergeben", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colSachkosten", "Abge. Sachk.", "abg_sachkosten", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colSachkostenProzent", "%", "", 15, 35, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colGesamtkosten", "Abge. Gesamt", "abg_Gesamt", 80, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' This percentage column is given 80 in the first number argument, where the other two
            ' percentage columns use 15; all three use 35 in the second.
            AddTextboxColumnToDG(dgStamm, "colGesamtkostenProzent", "%", "", 80, 35, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)

            AddTextboxColumnToDG(dgStamm, "colLookupId", "lookupid", "lookupid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colAutoId", "autoid", "lookupid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            ' The distinction, identification and length columns at the end all have False as the
            ' second boolean argument, like the key columns before them.
            AddTextboxColumnToDG(dgStamm, "colUnterscheidung", "Unterscheidung", "unterscheidung", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colIdentifitkation", "Identifikation", "PSP_Element_Identifikation", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(dgStamm, "colLaenge", "Laenge", "laenge", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

            ' The grid is registered only after the last column is added, as in the other
            ' structure methods.
            DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
