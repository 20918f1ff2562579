' Edits the master data of one project chosen in a project-number combo box: header fields (name,
' project lead, property, start and end date, estimated costs) plus a grid of symbol rows with
' sums, up to two companies and their contact persons. Load builds the combos and grid columns,
' binds the grid to a table fetched for the selected project, fills the header fields and finally
' applies write permission. Grid edits stay in the shared table m_dt until Save writes its
' modified rows and the header fields, while adding and deleting rows go straight to the database.
' Every edit event enables the Save button, and reload steps disable it again, so Close can refuse
' to leave with pending changes.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.Persons

''' <summary>
''' User control for one project at a time; the project in cmbProjektnr is the key every load, save
''' and delete step reads.
''' </summary>
Public Class ucProjektstammdaten
    ''' <summary>
    ''' Data source given by the caller; every query, lookup and update in this class runs through
    ''' it.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Table bound to dgStammdaten by LoadDG; grid edits land in its rows, and cmdSave_Click writes
    ''' those whose RowState is Modified.
    ''' </summary>
    Private m_dt As DataTable
    ''' <summary>
    ''' Only AllowWrite is read, by LoadBerechtigung and cmdSaveChanged, to unlock editing and the
    ''' Save button.
    ''' </summary>
    Private m_secPolProjektstammdaten As DRARALIOSecurityPolicy
    ''' <summary>
    ''' False means the control sits in its own form, so cmdClose_Click also closes the parent form.
    ''' </summary>
    Private m_FromStammdaten As Boolean = True
    Sub New(ds As TORTERIODataSource, SecPolicy As DRARALIOSecurityPolicy, FromStammdaten As Boolean)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Without this the bound table would add its own columns next to the ones LoadStruktur
        ' builds by name.
        dgStammdaten.AutoGenerateColumns = False
        ' A chosen company is written as its id.
        AddHandler dgStammdaten.EditingControlShowing, AddressOf PMMain.dgCommitChosenValue
        m_ds = ds
        m_secPolProjektstammdaten = SecPolicy
        m_FromStammdaten = FromStammdaten
    End Sub

    ''' <summary>
    ''' The order matters: LoadStruktur must create the named columns before LoadDG binds the table
    ''' and LoadBerechtigung hides columns by name, and LoadLiegenschaften must set the property
    ''' combo's source before LoadProjektdaten selects a value in it.
    ''' </summary>
    Private Sub ucProjektstammdaten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Each Load step catches and logs its own errors, so one failing step does not stop
            ' the ones after it.
            LoadCombo()
            LoadLiegenschaften()
            LoadStruktur()
            LoadDG()
            LoadDaten()
            LoadBerechtigung()
            ' Filling the text boxes, combo and date pickers raises their change events, which
            ' enable Save; this resets it so a freshly loaded project counts as unchanged.
            cmdSave.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadCombo()
        Try
            ' All project numbers in ascending order; the combo shows and returns the number
            ' itself, which the other queries use as key.
            Dim Sql As String = "select projektnr from T_BAUP_PROJEKTDATEN order by projektnr"
            cmbProjektnr.DisplayMember = "projektnr"
            cmbProjektnr.ValueMember = "projektnr"
            cmbProjektnr.DataSource = m_ds.RunQuery(Sql)
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Projektnummern", ex)
        End Try
    End Sub

    Private Sub LoadLiegenschaften()
        Try
            Dim LiegenschaftTable As DataTable = FMLiegenschaftsLayer.GetAlleLiegenschaften(m_ds, "Wirtschaftskoerper")
            ' A placeholder row with id -1 is put first so the combo can show "nothing chosen";
            ' cmdSave_Click rejects saving while -1 is selected.
            Dim rowNew As DataRow = LiegenschaftTable.NewRow()
            rowNew("liegID") = -1
            rowNew("Adresse") = "Bitte auswählen"
            LiegenschaftTable.Rows.InsertAt(rowNew, 0)
            cmbLiegenschaft.DisplayMember = "Adresse"
            cmbLiegenschaft.ValueMember = "liegid"
            cmbLiegenschaft.DataSource = LiegenschaftTable

            ' Starts on the placeholder until LoadProjektdaten selects the project's own property.
            cmbLiegenschaft.SelectedValue = -1


        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenProjektZuw), "Fehler beim Befüllen der Liegenschaft", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Load Struktur Datagrid
    ''' </summary>
    Private Sub LoadStruktur()
        Try

            ' Column names set here (colAuftragssumme, colBewilligtesumme and their 2 and 3
            ' variants) are matched literally in CellValidating and CellFormatting, so renaming
            ' one here needs the same change there.
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colSymbole", "Symbole", "Symbol", 250, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBeschreibung", "Beschreibung", "Beschreibung", 250, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colAuftragssumme", "Auftragssumme", "Auftragssumme", 250, 100, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligtesumme", "BewilligteSumme", "BewilligteSumme", 250, 120, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligungDurch", "BewilligungDurch", "BewilligungDurch", 250, 120, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)

            PMMain.AddTextboxColumnToDG(dgStammdaten, "colAuftragssumme2", "Auftragssumme 2", "Auftragssumme2", 250, 140, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligtesumme2", "BewilligteSumme 2", "BewilligteSumme2", 250, 140, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligungDurch2", "BewilligungDurch 2", "BewilligungDurch2", 250, 145, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)

            PMMain.AddTextboxColumnToDG(dgStammdaten, "colAuftragssumme3", "Auftragssumme 3", "Auftragssumme3", 250, 140, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligtesumme3", "BewilligteSumme 3", "BewilligteSumme3", 250, 140, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colBewilligungDurch3", "BewilligungDurch 3", "BewilligungDurch3", 250, 145, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)


            ' Add Column Firma
            Dim cmbFirmaColumn As New DataGridViewComboBoxColumn()
            ' Each company column gets its own table from a separate LoadComboFirma call; if that
            ' call fails it returns Nothing and the column has no list.
            Dim tblFirma1 As DataTable = LoadComboFirma()

            cmbFirmaColumn.Name = "colFirma1"
            cmbFirmaColumn.HeaderText = "Firma 1"
            cmbFirmaColumn.DisplayMember = "firmenbezeichnung"
            cmbFirmaColumn.ValueMember = "firmenid"
            ' The stored cell value is the company id (ValueMember firmenid) bound to the table's
            ' firma field, while the list shows firmenbezeichnung.
            cmbFirmaColumn.DataPropertyName = "firma"
            cmbFirmaColumn.Width = "180"

            ' Setting the DataSource after DisplayMember and ValueMember lets the column resolve
            ' both members against this table.
            cmbFirmaColumn.DataSource = tblFirma1
            cmbFirmaColumn.SortMode = DataGridViewColumnSortMode.Automatic
            dgStammdaten.Columns.Add(cmbFirmaColumn)

            ' Add Column AnsprechpartnerID
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAnsprechpartnerID", "AnsprechpartnerID", "ansprechpartnerid1", 250, 120, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            ' Add Column Ansprechpartner
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAnsprechpartner", "Ansprechpartner", "Ansprechpartner", 250, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' Add Ansprechpartner-Image
            FMCommon.AddImageColumnToDG(dgStammdaten, "colImgAnspr1", My.Resources.search, 25)


            ' Add Column Firma 2
            Dim cmbFirmaColumn2 As New DataGridViewComboBoxColumn()
            ' Second company column, built like the first but bound to firma2 and paired with the
            ' contact columns ending in 2.
            Dim tblFirma2 As DataTable = LoadComboFirma()

            cmbFirmaColumn2.Name = "colFirma2"
            cmbFirmaColumn2.HeaderText = "Firma 2"
            cmbFirmaColumn2.DisplayMember = "firmenbezeichnung"
            cmbFirmaColumn2.ValueMember = "firmenid"
            cmbFirmaColumn2.DataPropertyName = "firma2"
            cmbFirmaColumn2.Width = "180"

            cmbFirmaColumn2.DataSource = tblFirma2
            cmbFirmaColumn2.SortMode = DataGridViewColumnSortMode.Automatic
            dgStammdaten.Columns.Add(cmbFirmaColumn2)

            ' Add Column AnsprechpartnerID2
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAnsprechpartnerID2", "AnsprechpartnerID2", "ansprechpartnerid2", 250, 120, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            ' Add Column Ansprechpartner2
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAnsprechpartner2", "Ansprechpartner2", "Ansprechpartner2", 250, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' Add Ansprechpartner-Image
            FMCommon.AddImageColumnToDG(dgStammdaten, "colImgAnspr2", My.Resources.search, 25)

            ' Add Delete-Button
            PMMain.dgAddDeleteColumn(dgStammdaten)
            ''Add Column AutoId
            PMMain.AddTextboxColumnToDG(dgStammdaten, "colAutoID", "Autoid", "Autoid", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub

    Private Sub LoadDG()
        Try
            ' Reloads the table for the current project; the selected value is the project number
            ' string from LoadCombo.
            m_dt = Dblayer.GetProjektstammdatenByProjektnr(m_ds, cmbProjektnr.SelectedValue)
            For Each row As DataRow In m_dt.Rows
                Dim Ansprechpartnernamen As String = ""
                ' The contact field holds semicolon-separated ids; for example "12;7;" splits into
                ' "12", "7" and "", and the empty part is skipped.
                Dim anspr As String() = row("ansprechpartnerID1").ToString.Split(";")
                For Each ap As String In anspr
                    If ap <> String.Empty Then
                        Dim row2 As DataRow = FMFirmen.GetAnsprechpartnerByAnsprechpartnerID(m_ds, ap)
                        ' Each id is looked up one at a time, so a row with three contacts costs
                        ' three lookups.
                        Ansprechpartnernamen &= row2("ansprechperson").ToString & ", "
                    End If
                Next
                ' Removes the trailing ", " left by the loop, so two names come out as "Name1,
                ' Name2"; a null or empty id field yields an empty string.
                row("Ansprechpartner") = Ansprechpartnernamen.TrimEnd(","c, " "c)

                Dim Ansprechpartnernamen2 As String = ""
                Dim ansprechpartnerid2 As String() = row("ansprechpartnerID2").ToString.Split(";")
                For Each ap2 As String In ansprechpartnerid2
                    If ap2 <> String.Empty Then
                        Dim row2 As DataRow = FMFirmen.GetAnsprechpartnerByAnsprechpartnerID(m_ds, ap2)
                        Ansprechpartnernamen2 &= row2("ansprechperson").ToString & ", "
                    End If
                Next
                row("Ansprechpartner2") = Ansprechpartnernamen2.TrimEnd(","c, " "c)
            Next
            ' Binding happens after the names are filled so the grid shows the finished
            ' Ansprechpartner columns at once.
            dgStammdaten.DataSource = m_dt
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Daten", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Header data comes from two separate lookups: the estimated costs and the basic project
    ''' record.
    ''' </summary>
    Private Sub LoadDaten()
        Try
            LoadSchaetzkosten()
            LoadProjektdaten()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Daten", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Everything is locked first and unlocked only when AllowWrite is true, so a missing
    ''' permission leaves the control read-only; the column lookups need LoadStruktur to have
    ''' created those columns.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            cmdProjekt.Enabled = False
            cmdDelete.Enabled = False
            cmdAdd.Enabled = False
            dgStammdaten.ReadOnly = True
            dgStammdaten.Columns("colDelete").Visible = False
            dgStammdaten.Columns("colImgAnspr1").Visible = False
            dgStammdaten.Columns("colImgAnspr2").Visible = False
            cmdIpaSelect.Enabled = False
            If m_secPolProjektstammdaten.AllowWrite Then
                cmdProjekt.Enabled = True
                cmdDelete.Enabled = True
                cmdAdd.Enabled = True
                dgStammdaten.ReadOnly = False
                dgStammdaten.Columns("colDelete").Visible = True
                dgStammdaten.Columns("colImgAnspr1").Visible = True
                dgStammdaten.Columns("colImgAnspr2").Visible = True
                cmdIpaSelect.Enabled = True
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Laden der Berechtigung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadSchaetzkosten()
        Try
            ' Shows the costs with two decimals in the current culture's format; cmdSave_Click
            ' converts this text back with CDbl.
            tbSchaetzkosten.Text = FormatNumber(Dblayer.GetProjektSchaetzkostenByProjektnr(m_ds, cmbProjektnr.SelectedValue), 2)
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Schätzkosten", ex)
        End Try
    End Sub

    Private Sub LoadProjektdaten()
        Try
            ' If several rows come back, the loop overwrites the fields for each, so the last
            ' row's values remain.
            Dim dt As DataTable = Dblayer.GetProjektBasisdatenByProjektnr(m_ds, cmbProjektnr.SelectedValue)
            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    tbProjektbezeichnung.Text = row("Projektname").ToString
                    tbProjektleiter.Text = row("projektleiterName").ToString
                    ' The Tag keeps the project lead's id, which is what cmdSave_Click writes; the
                    ' Text only shows the name.
                    tbProjektleiter.Tag = row("projektleiter")
                    cmbLiegenschaft.SelectedValue = row("rkv_id")
                    If Not IsDBNull(row("projektbeginn")) Then
                        ' Dates are stored in X14 form and converted with FMCommon; a null date
                        ' shows today instead.
                        dtpDatVon.Value = FMCommon.FromX14Date(row("projektbeginn"))
                    Else
                        dtpDatVon.Value = Now
                    End If

                    If Not IsDBNull(row("projektende")) Then
                        dtpDatBis.Value = FMCommon.FromX14Date(row("projektende"))
                    Else
                        dtpDatBis.Value = Now
                    End If

                Next
            Else
                ' With no record for the project every header field is reset, including the
                ' property combo back to its placeholder -1.
                tbProjektbezeichnung.Text = ""
                tbProjektleiter.Text = ""
                tbProjektleiter.Tag = ""
                cmbLiegenschaft.SelectedValue = -1
                dtpDatVon.Value = Now
                dtpDatBis.Value = Now
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Daten", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the companies flagged projekt=1 sorted by name, plus a placeholder row; on any error
    ''' it logs and returns Nothing.
    ''' </summary>
    Private Function LoadComboFirma() As DataTable
        Try
            Dim SQL As String
            ' autoid is selected twice because the placeholder call below addresses the id by the
            ' column name autoid, while the grid column reads firmenid.
            SQL = "select firma as firmenbezeichnung,autoid as firmenid,autoid from T_FIRMENVERWALTUNG where projekt=1 order by firma"
            Dim tblFirma As DataTable = m_ds.RunQuery(SQL)
            FMCommon.InsertLeerzeileToDatatable(tblFirma, "autoid", "firmenbezeichnung", "Bitte auswählen")
            Return tblFirma
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden der Firmen", ex)
        End Try
    End Function

    ''' <summary>
    ''' Switching projects reloads grid and header fields from the database; edits not yet saved are
    ''' replaced without a prompt.
    ''' </summary>
    Private Sub cmbProjektnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProjektnr.SelectedIndexChanged
        LoadDG()
        LoadDaten()
        ' Reset after the reload, whose field updates enabled Save.
        cmdSave.Enabled = False
    End Sub
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            If tbSymbol.Text <> String.Empty Then
                ' A new symbol row is inserted directly into the database, not into m_dt, and the
                ' grid is reloaded only when the insert reports success.
                If Dblayer.InsertProjektstammdaten(m_ds, cmbProjektnr.SelectedValue, tbSymbol.Text) Then
                    MsgBox("Speicherung erfolgreich", MsgBoxStyle.Information)
                    LoadDG()
                End If
                ' Runs whether or not the insert succeeded; non-numeric cost text is simply not
                ' stored here.
                If IsNumeric(tbSchaetzkosten.Text) Then
                    Dblayer.InsUpdSchaetzkosten(m_ds, CDbl(tbSchaetzkosten.Text), cmbProjektnr.SelectedValue)
                End If
            Else
                MsgBox("Symbol muss ausgefüllt werden.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Hinzufügen " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' An enabled Save button is the marker for pending changes, so closing is refused until
        ' they are saved.
        If cmdSave.Enabled = False Then
            ' Clearing the controls empties the control in place; the parent form is only closed
            ' when it was not opened from the master-data view.
            Me.Controls.Clear()
            If m_FromStammdaten = False Then
                Me.ParentForm.Close()
            End If
        Else
            MsgBox("Änderungen wurden noch nicht gespeichert", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' -1 is the placeholder id from LoadLiegenschaften, so saving requires a real
            ' property.
            If cmbLiegenschaft.SelectedValue <> -1 Then
                For Each row As DataRow In m_dt.Rows
                    ' Only Modified rows are written; new and deleted rows never reach this loop
                    ' because cmdAdd_Click and the grid's delete button write those directly.
                    Select Case row.RowState
                        Case DataRowState.Modified
                            'Update
                            Dblayer.UpdateProjektstammdaten(m_ds, row)
                    End Select
                Next
                ' CDbl throws on text that is not a number; the row updates above have already run
                ' by then, and the exception only reaches the log.
                Dblayer.InsUpdSchaetzkosten(m_ds, CDbl(tbSchaetzkosten.Text), cmbProjektnr.SelectedValue)
                ' update Projektdaten
                Dim iumProjekt As New InsertUpateManager(m_ds, "T_BAUP_PROJEKTDATEN")
                iumProjekt.AddDataParameter("projektname", tbProjektbezeichnung.Text)
                ' The id kept in the Tag is saved, not the displayed name.
                iumProjekt.AddDataParameter("projektleiter", tbProjektleiter.Tag)
                iumProjekt.AddDataParameter("rkv_id", cmbLiegenschaft.SelectedValue)
                iumProjekt.AddDataParameter("projektbeginn", FMCommon.ToX14Date(dtpDatVon.Value))
                iumProjekt.AddDataParameter("projektende", FMCommon.ToX14Date(dtpDatBis.Value))
                iumProjekt.AddWhereParameter("projektnr", cmbProjektnr.SelectedValue)
                iumProjekt.PerformUpdate()

                cmdSave.Enabled = False
                ' Reloading after the save gives m_dt unchanged rows again, so a second save does
                ' not repeat the same updates.
                LoadDG()
                MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
                ' If reformatting changes the text (say "1000" becomes "1,000.00" or its local
                ' form), TextChanged enables Save again.
                LoadSchaetzkosten()
            Else
                MsgBox("Liegenschaft muss ausgewählt werden", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Speichern", ex)
        End Try
    End Sub

    Private Sub cmdIpaSelect_Click(sender As Object, e As EventArgs) Handles cmdIpaSelect.Click
        Try
            ' The current lead's id is passed in as the starting choice; a Tag of Nothing makes
            ' ToString throw, which the catch shows as a message.
            Dim selector As New PersonSelector(tbProjektleiter.Tag.ToString, PersonSelector.Berechtigung.Berechtigung_Projekt, m_ds, PersonSelector.FormContent.OnlyPersona, PersonSelector.FormInitialState.Maximized, PersonSelector.ExternalActions.NoDataGrid, Nothing)
            selector.ShowSelector(Nothing)

            ' The selector returns ids with semicolons; removing them turns a single choice such
            ' as "4711;" into "4711", the form cmdSave_Click writes.
            tbProjektleiter.Tag = selector.PNRs.Replace(";", "")
            tbProjektleiter.Text = selector.Names
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks in dgStammdaten.
    ''' </summary>
    Private Sub dgStammdaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            ' Make sure that neither a row header nor the column header is clicked
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                With dgStammdaten.Rows(e.RowIndex)

                    If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                        ' Delete Projektstammdaten
                        If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' The database row is found through the hidden colAutoID cell; the
                            ' grid is reloaded only when the delete reports success.
                            If Dblayer.DeleteProjektStammdaten(m_ds, .Cells("colAutoID").Value) Then
                                MsgBox("Löschen erfolgreich", MsgBoxStyle.Information)
                                LoadDG()
                            End If
                        End If

                    ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colImgAnspr1" Then
                        ' Select Ansprechpartner (Firma 1)
                        If Not IsDBNull(dgStammdaten.Rows(e.RowIndex).Cells("colFirma1").Value) Then
                            ' The dialog receives the company id and the ids already chosen, so it
                            ' can start with the current selection.
                            Dim objSelectAnsprechpartner As New FFirmaSelectAnsprechpartner(m_ds, CInt(dgStammdaten.Rows(e.RowIndex).Cells("colFirma1").Value.ToString), .Cells("colAnsprechpartnerID").Value.ToString)
                            objSelectAnsprechpartner.StartPosition = FormStartPosition.CenterParent
                            objSelectAnsprechpartner.ShowDialog()

                            If objSelectAnsprechpartner.p_AnsprechpartnerIDs <> String.Empty Then
                                Dim apAnzeige As String = ""
                                ' The id list goes into the bound cell, so it reaches m_dt and is
                                ' written by the next save.
                                .Cells("colAnsprechpartnerID").Value = objSelectAnsprechpartner.p_AnsprechpartnerIDs

                                Dim anspr As String() = objSelectAnsprechpartner.p_AnsprechpartnerIDs.Split(";")
                                For Each ap As String In anspr
                                    If ap <> String.Empty Then
                                        Dim row As DataRow = FMFirmen.GetAnsprechpartnerByAnsprechpartnerID(m_ds, ap)
                                        ' The names built here keep a trailing ", " until the next
                                        ' LoadDG trims it.
                                        apAnzeige &= row("Ansprechperson") & ", "
                                    End If
                                Next
                                .Cells("colAnsprechpartner").Value = apAnzeige
                            Else
                                ' An empty result from the dialog clears both the shown names and
                                ' the stored ids.
                                .Cells("colAnsprechpartner").Value = ""
                                .Cells("colAnsprechpartnerID").Value = ""
                            End If
                        Else
                            MsgBox("Bitte wählen Sie zuerst eine Firma aus", MsgBoxStyle.Information)
                        End If


                    ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colImgAnspr2" Then
                        ' Select Ansprechpartner 2 (Firma 2)
                        If Not IsDBNull(dgStammdaten.Rows(e.RowIndex).Cells("colFirma2").Value) Then
                            ' Same flow as the first contact, using the second company and the
                            ' cells ending in 2.
                            Dim objSelectAnsprechpartner2 As New FFirmaSelectAnsprechpartner(m_ds, CInt(dgStammdaten.Rows(e.RowIndex).Cells("colFirma2").Value.ToString), .Cells("colAnsprechpartnerID2").Value.ToString)
                            objSelectAnsprechpartner2.StartPosition = FormStartPosition.CenterParent
                            objSelectAnsprechpartner2.ShowDialog()

                            If objSelectAnsprechpartner2.p_AnsprechpartnerIDs <> String.Empty Then
                                Dim apAnzeige As String = ""
                                .Cells("colAnsprechpartnerID2").Value = objSelectAnsprechpartner2.p_AnsprechpartnerIDs

                                Dim anspr As String() = objSelectAnsprechpartner2.p_AnsprechpartnerIDs.Split(";")
                                For Each ap As String In anspr
                                    If ap <> String.Empty Then
                                        Dim row As DataRow = FMFirmen.GetAnsprechpartnerByAnsprechpartnerID(m_ds, ap)
                                        apAnzeige &= row("Ansprechperson") & ", "
                                    End If
                                Next
                                .Cells("colAnsprechpartner2").Value = apAnzeige
                            Else
                                .Cells("colAnsprechpartner2").Value = ""
                                .Cells("colAnsprechpartnerID2").Value = ""
                            End If
                        Else
                            MsgBox("Bitte wählen Sie zuerst eine Firma aus", MsgBoxStyle.Information)
                        End If
                    End If

                End With
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellValueChanged
        Try
            ' Every grid change, including the clearing below, enables Save.
            cmdSaveChanged(True)

            ' Columns value changed
            If dgStammdaten.Columns(e.ColumnIndex).Name = "colFirma1" Then
                ' Firma geändert => Ansprechpartner löschen
                dgStammdaten.Rows(e.RowIndex).Cells("colAnsprechpartnerID").Value = ""
                dgStammdaten.Rows(e.RowIndex).Cells("colAnsprechpartner").Value = ""

            ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colFirma2" Then
                ' Firma2 geändert => Ansprechpartner2 löschen
                dgStammdaten.Rows(e.RowIndex).Cells("colAnsprechpartnerID2").Value = ""
                dgStammdaten.Rows(e.RowIndex).Cells("colAnsprechpartner2").Value = ""
            End If


        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgStammdaten.CellValidating
        Try
            Dim strColumn As String = dgStammdaten.Columns(e.ColumnIndex).Name
            ' A positive number passes in every column. Empty input also passes. Non-empty input
            ' that is not a positive number is cancelled only in the six sum columns. For example,
            ' "0" or "-5" in Auftragssumme is rejected with the "must be a number" message, while
            ' any text in Beschreibung is accepted.
            ' Mono passes the parsed value here, .NET the typed text; the cell's edited text is that text on both.
            Dim wert As Object = dgStammdaten.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue
            ' IsNumeric and the > comparison are evaluated late-bound on the edited text, so a
            ' culture-formatted value such as the one CellFormatting produces still counts as a
            ' number.
            If IsNumeric(wert) AndAlso wert > 0 Then
                ' die Zelle ist in Ordnung, kein Cancel
            Else
                ' The image and delete columns are skipped since clicking them is not a value
                ' edit.
                If dgStammdaten.Columns(e.ColumnIndex).Name <> "colImgAnspr1" AndAlso dgStammdaten.Columns(e.ColumnIndex).Name <> "colImgAnspr2" _
                        AndAlso dgStammdaten.Columns(e.ColumnIndex).Name <> "colDelete" Then
                    If wert <> String.Empty Then

                        If strColumn = "colAuftragssumme" Then
                            ' Cancel keeps the cell in edit mode, so the user must correct or
                            ' clear the value before leaving it.
                            e.Cancel = True
                            MsgBox("Auftragssumme muss eine Zahl sein.")

                        ElseIf strColumn = "colAuftragssumme2" Then
                            e.Cancel = True
                            MsgBox("Auftragssumme2 muss eine Zahl sein.")

                        ElseIf strColumn = "colAuftragssumme3" Then
                            e.Cancel = True
                            MsgBox("Auftragssumme 3 muss eine Zahl sein.")

                        ElseIf strColumn = "colBewilligtesumme" Then
                            e.Cancel = True
                            MsgBox("Bewilligte Summe muss eine Zahl sein.")

                        ElseIf strColumn = "colBewilligtesumme2" Then
                            e.Cancel = True
                            MsgBox("Bewilligte Summe 2 muss eine Zahl sein.")

                        ElseIf strColumn = "colBewilligtesumme3" Then
                            e.Cancel = True
                            MsgBox("Bewilligte Summe 3 muss eine Zahl sein.")

                        End If
                    End If
                End If

            End If

            If strColumn = "colFirma1" Then
            ElseIf strColumn = "colFirma2" Then

            End If

        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), ex.Message, ex)
        End Try

    End Sub
    Private Sub dgStammdaten_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgStammdaten.CellFormatting
        Try
            Dim strColumn As String = dgStammdaten.Columns(e.ColumnIndex).Name
            ' The six sum columns show two decimals; a null sum is left as it is so it stays
            ' empty.
            If strColumn = "colAuftragssumme" OrElse strColumn = "colAuftragssumme2" _
                OrElse strColumn = "colAuftragssumme3" OrElse strColumn = "colBewilligtesumme" _
                OrElse strColumn = "colBewilligtesumme2" OrElse strColumn = "colBewilligtesumme3" Then
                If Not IsDBNull(e.Value) Then
                    ' For example 1500 is shown as "1,500.00" or its local form, depending on the
                    ' culture.
                    e.Value = FormatNumber(e.Value, 2)
                End If
            ElseIf strColumn = "colAnsprechpartnerID" OrElse strColumn = "colAnsprechpartnerID2" Then
            ElseIf TypeOf e.Value Is Integer AndAlso TypeOf dgStammdaten.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                ' Mono shows a company cell's id; .NET shows the company's name, as here.
                e.Value = CType(dgStammdaten.Columns(e.ColumnIndex), DataGridViewComboBoxColumn).DataSource.Select("firmenid=" & e.Value)(0)("firmenbezeichnung")
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Zellen formatieren", ex)
        End Try

    End Sub

    Private Sub cmdProjekt_Click(sender As Object, e As EventArgs) Handles cmdProjekt.Click
        Try
            ' The new project's number is read from the dialog's text box after it closes; empty
            ' text means nothing new to show.
            Dim pNew As New FProjektNew(m_ds)
            pNew.StartPosition = FormStartPosition.CenterParent
            pNew.ShowDialog()

            If pNew.tbProjektnr.Text <> String.Empty Then
                LoadCombo()
                ' Selecting the new number raises SelectedIndexChanged, which loads its grid and
                ' header fields.
                cmbProjektnr.SelectedValue = pNew.tbProjektnr.Text
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Laden des Fenster", ex)
        End Try

    End Sub
    Private Sub tbSchaetzkosten_TextChanged(sender As Object, e As EventArgs) Handles tbSchaetzkosten.TextChanged
        ' Also raised by LoadSchaetzkosten and LoadProjektdaten, which is why those load paths
        ' disable Save afterwards.
        cmdSaveChanged(True)
    End Sub

    Private Sub tbProjektbezeichnung_TextChanged(sender As Object, e As EventArgs) Handles tbProjektbezeichnung.TextChanged
        cmdSaveChanged(True)
    End Sub

    Private Sub tbProjektleiter_TextChanged(sender As Object, e As EventArgs) Handles tbProjektleiter.TextChanged
        cmdSaveChanged(True)
    End Sub

    Private Sub cmbLiegenschaft_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbLiegenschaft.SelectedValueChanged
        cmdSaveChanged(True)
    End Sub

    Private Sub dtpDatVon_ValueChanged(sender As Object, e As EventArgs) Handles dtpDatVon.ValueChanged
        cmdSaveChanged(True)
    End Sub

    Private Sub dtpDatBis_ValueChanged(sender As Object, e As EventArgs) Handles dtpDatBis.ValueChanged
        cmdSaveChanged(True)
    End Sub

    ''' <summary>
    ''' Every call in this class passes True; without AllowWrite the button keeps the disabled state
    ''' set on load.
    ''' </summary>
    Private Sub cmdSaveChanged(Aktiv As Boolean)
        Try
            If m_secPolProjektstammdaten.AllowWrite Then
                cmdSave.Enabled = Aktiv
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Try
            ' Single quotes are doubled so the number fits inside the quoted SQL literal, for
            ' example A'1 becomes A''1.
            Dim strProjektnr As String = Replace(CStr(cmbProjektnr.SelectedValue), "'", "''")
            Dim Sql As String = "select projektnr from T_BAUP_PROJEKTSTAMMDATEN where projektnr='" & strProjektnr & "'"
            Dim dt As DataTable = m_ds.RunQuery(Sql)
            ' A project with master-data rows is not deleted; those rows must be removed through
            ' the grid first.
            If dt.Rows.Count > 0 Then
                MsgBox("Es sind noch Stammdaten vorhanden." & vbNewLine & "Keine Löschung möglich", MsgBoxStyle.Information)
            Else
                Sql = "select projektnr from t_rv_rechnungen where projektnr='" & strProjektnr & "'"
                dt = m_ds.RunQuery(Sql)
                ' A project with invoices assigned is not deleted either.
                If dt.Rows.Count > 0 Then
                    MsgBox("Dem Projekt sind noch Rechnungen zugewiesen" & vbNewLine & "Keine Löschung möglich", MsgBoxStyle.Information)
                Else
                    If MsgBox("Wollen Sie wirklich das Projekt löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Sql = "delete from T_BAUP_PROJEKTDATEN where projektnr='" & strProjektnr & "'"
                        ' Only the project record is deleted, since both checks found no dependent
                        ' rows; LoadCombo then rebuilds the list without it.
                        m_ds.ExcecuteNonQuery(Sql)
                        MsgBox("Löschen Erfolgreich")
                        LoadCombo()
                    End If
                End If
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Löschen des Projektes", ex)
        End Try
    End Sub

    Private Sub cmdSchnelleUebersicht_Click(sender As Object, e As EventArgs) Handles cmdSchnelleUebersicht.Click
        Try
            Dim Liegids As String() = {"000000-000-000"}
            Dim ReportSubDir As String = PlugInManager.ReportsPath
            Dim Mandant As String = m_ds.Connection
            ' Opens a report window preset to the project scope and a fixed report, with the
            ' database connection passed as Mandant and the current user's name.
            Dim rep As New FReports(ReportSubDir, "PRORV", Liegids, Mandant, "", DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.OptionsDirect, EnumReportAusgabe.Druckeransicht) With {
                .Filter = FReports.FilterScope.Projekt,
                .SelectedReport = "Projekt Stammdatenübersicht",
                .SelectReportEnabled = False
            }
            ' Shown first, then run, so the output appears in the open window.
            rep.Show()
            rep.RunReport()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucProjektstammdaten), "Fehler beim Report", ex)
        End Try
    End Sub

    Private Sub cmdReportAlles_Click(sender As Object, e As EventArgs) Handles cmdReportAlles.Click
        Try
            ' The overall report has its own dialog, shown modally, which gets only the data
            ' source.
            Dim frmProjektstamm As New FReport_Projektstamm(m_ds)
            frmProjektstamm.StartPosition = FormStartPosition.CenterParent
            frmProjektstamm.ShowDialog()

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Report" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes 18 header texts along row idxRow into x(row, column), starting at idxCol; with idxCol
    ''' = 1 they fill columns 1 to 18.
    ''' </summary>
    Private Sub UeberschriftReport(ByRef x As Object, idxRow As Integer, idxCol As Integer)
        Try
            ' add column header
            x(idxRow, idxCol) = "Projektnr"
            ' idxCol is passed by value, so these increments only move along the row inside this
            ' method.
            idxCol += 1
            x(idxRow, idxCol) = "Projektname"
            idxCol += 1
            x(idxRow, idxCol) = "Projektleiter"
            idxCol += 1
            x(idxRow, idxCol) = "RKV_ID"
            idxCol += 1
            x(idxRow, idxCol) = "Wirtschaftskörper"
            idxCol += 1
            x(idxRow, idxCol) = "Baubeginn"
            idxCol += 1
            x(idxRow, idxCol) = "Bauende"
            idxCol += 1
            x(idxRow, idxCol) = "Schätzkosten"
            idxCol += 1
            x(idxRow, idxCol) = "Symbol"
            idxCol += 1
            x(idxRow, idxCol) = "Symbolbeschreibung"
            idxCol += 1
            x(idxRow, idxCol) = "Auftragssumme"
            idxCol += 1
            x(idxRow, idxCol) = "Auftragssumme 2"
            idxCol += 1
            x(idxRow, idxCol) = "Bewilligte Summe"
            idxCol += 1
            x(idxRow, idxCol) = "Firma 1"
            idxCol += 1
            x(idxRow, idxCol) = "Ansprechpartner 1"
            idxCol += 1
            x(idxRow, idxCol) = "Firma 2"
            idxCol += 1
            x(idxRow, idxCol) = "Ansprechpartner 2"
            idxCol += 1
            x(idxRow, idxCol) = "Bewilligung durch"
            idxCol += 1
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Report/Überschrift" & ex.Message, ex)
        End Try
    End Sub


    Private Sub dgStammdaten_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgStammdaten.DataError
        ' Handling this event keeps the grid from showing its default error dialog, for example
        ' when a company id in a row is not in the column's list.
        e.Cancel = True
    End Sub

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        Try
            ' Reloads only the grid from the database; header fields and the Save button state
            ' stay as they are.
            LoadDG()
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Neuladen " & ex.Message, ex)
        End Try
    End Sub
End Class
