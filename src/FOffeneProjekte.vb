' A Windows Forms window that lists open projects for one property, or for all of them, and lets
' the user add, delete, edit and save entries. On Load it fills the property combo, builds the
' grid's columns by hand and then loads the rows through Dblayer, filtered by the chosen property
' and the show-all checkbox. Cell edits change the bound table m_dt and enable cmdSave. Speichern
' writes the modified rows back one by one. cmdClose refuses to close while cmdSave is enabled,
' and changing either filter reloads the grid with a new table.
Imports GarlaRen.PMMain
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Public Class FOffeneProjekte

    ''' <summary>
    ''' Passed to every Dblayer and data-layer call made by this form.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    ''' <summary>
    ''' The table bound to dgZusatz; LoadDg replaces it on each reload, and Speichern reads the row
    ''' states of whichever table is current.
    ''' </summary>
    Dim m_dt As DataTable
    ''' <summary>
    ''' Sent along with each row update in Speichern.
    ''' </summary>
    Dim m_UserID As Integer
    ''' <summary>
    ''' Read in LoadStruktur to decide whether the grid gets a delete column.
    ''' </summary>
    Dim m_SecPolicy As DRARALIOSecurityPolicy

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="UserID"></param>
    ''' <remarks></remarks>
    Public Sub New(ds As TORTERIODataSource, UserID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        m_ds = ds
        m_UserID = UserID
        ' Only the columns built in LoadStruktur appear; table columns without a matching grid
        ' column stay hidden.
        dgZusatz.AutoGenerateColumns = False
        ' A chosen Bearbeiter is written as its pnr.
        AddHandler dgZusatz.EditingControlShowing, AddressOf dgCommitChosenValue

        ' Fetched here in the constructor, before the Load event, so LoadStruktur can already read
        ' AllowWrite.
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")

    End Sub

    ''' <summary>
    ''' Daten laden
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FOffeneProjekte_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' The properties load first so cmbLiegenschaft has a SelectedValue for LoadDg, and the
            ' columns are built before any rows are bound.
            LoadLiegenschaften()

            LoadStruktur()

            LoadDg()
        Catch ex As Exception
            ' Errors are only logged, so the form still opens, possibly with an empty grid.
            LogHandler.LogError(GetType(FOffeneProjekte), "Fehler beim Laden des Formulars", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Struktur Laden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadStruktur()
        Try


            AddDatumColumnToDG(Me.dgZusatz, "colLiegid", "LiegID", "liegid", 60, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            AddDatumColumnToDG(Me.dgZusatz, "colWirtschaftskoerper", "Wirtschaftskoerper", "wirtschaftskoerper", 250, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddDatumColumnToDG(Me.dgZusatz, "colMeldeDatum", "Meldedatum", "meldedatum", 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(Me.dgZusatz, "colGemeldet", "Gemeldet Von", "gemeldetvon", 150, 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)


            'ComboBox
            Dim cmb As DataGridViewComboBoxColumn
            Dim dt As DataTable

            ' Each cell stores the entry's pnr in the row's bearbeitetvon field and shows its
            ' ident; if LoadCombo failed, dt is Nothing and the column has no entries.
            cmb = New DataGridViewComboBoxColumn()
            dt = LoadCombo()
            cmb.Name = "colZuweisen"
            cmb.HeaderText = "Bearbeiter"
            cmb.DisplayMember = "ident"
            cmb.ValueMember = "pnr"
            cmb.DataPropertyName = "bearbeitetvon"
            ' The string is converted to the integer width at run time.
            cmb.Width = "180"
            cmb.DataSource = dt
            cmb.SortMode = DataGridViewColumnSortMode.Automatic
            Me.dgZusatz.Columns.Add(cmb)


            AddTextboxColumnToDG(Me.dgZusatz, "colBeschreibung", "Beschreibung", "beschreibung", 250, 120, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(Me.dgZusatz, "colDatenpfad", "Datenpfad", "datenpfad", 300, 120, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddDatumColumnToDG(Me.dgZusatz, "colErinnerung", "Erinnerung", "erinnerung", 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddDatumColumnToDG(Me.dgZusatz, "colErledigtAm", "Erledigt am ", "erledigtam", 80, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            AddTextboxColumnToDG(Me.dgZusatz, "colKurzzeichen", "KZ", "erledigtvon", 150, 50, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)

            AddTextboxColumnToDG(Me.dgZusatz, "colAnmerkung", "Anmerkung", "Anmerkung", 250, 180, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            ' Keeps the Fill column from shrinking below 130 pixels when the other columns take
            ' the space.
            Me.dgZusatz.Columns("colAnmerkung").MinimumWidth = 130

            ' Without write permission the delete column is never added, so the colDelete case in
            ' dgZusatz_CellContentClick cannot occur.
            If m_SecPolicy.AllowWrite Then
                dgAddDeleteColumn(Me.dgZusatz)
            End If

            ' Holds each row's key, which the delete handler reads through the name colautoid.
            AddTextboxColumnToDG(Me.dgZusatz, "colautoid", "autoid", "Autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

            Me.dgZusatz.AllowUserToAddRows = False

        Catch ex As Exception
            LogHandler.LogError(GetType(FOffeneProjekte), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Datagrid laden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDg()
        Try
            ' When the placeholder entry "Alle Liegenschaften" is selected, -1 is passed as the
            ' property id.
            m_dt = Dblayer.GetOffeneProjekte(m_ds, cmbLiegenschaft.SelectedValue, chkAlleAnzeigen.Checked)
            dgZusatz.DataSource = m_dt
        Catch ex As Exception
            LogHandler.LogError(GetType(FOffeneProjekte), "Fehler beim Laden der Tabelle", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Liegenschaften laden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadLiegenschaften()
        Try
            Dim t As DataTable = FMLiegenschaftsLayer.GetAlleLiegenschaften(m_ds, "Wirtschaftskoerper")
            ' Zeile hinzufügen
            Dim row As DataRow
            ' The placeholder row goes in at index 0, so it is the first entry of the combo;
            ' cmdAdd_Click rejects it through its -1 id.
            row = t.NewRow
            row("Liegid") = -1
            row("Wirtschaftskoerper") = "Alle Liegenschaften"
            t.Rows.InsertAt(row, 0)

            ' The members are set before DataSource so the binding uses liegid as the value from
            ' the start.
            cmbLiegenschaft.ValueMember = "liegid"
            cmbLiegenschaft.DisplayMember = "wirtschaftskoerper"
            cmbLiegenschaft.DataSource = t
        Catch ex As Exception
            LogHandler.LogError(GetType(FOffeneProjekte), "Fehler beim Laden der Liegenschaften", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combobox laden
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadCombo() As DataTable
        Try
            Dim dt As New DataTable
            Dim sql As String = ""

            ' With the left join, a Bearbeiter without a matching ixUser row gets null PNR and
            ' ident values; lookups by "pnr" still find the PNR column because DataTable column
            ' names are matched without regard to case.
            sql = sql & "select UID,Kurzzeichen,ixUser.PNR,ixUser.Name as ident from ATB_Bearbeiter" & vbNewLine
            sql = sql & "left join ixUser on ixUser.Id = ATB_Bearbeiter.UID" & vbNewLine
            dt = m_ds.RunQuery(sql)


            Return dt

        Catch ex As Exception
            ' After a failure the function ends without a Return, so the caller receives Nothing.
            LogHandler.LogError(GetType(FOffeneProjekte), "Fehler beim Laden der combo", ex)
        End Try
    End Function

    ''' <summary>
    ''' Daten ms Datarow übergeben
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="ident"></param>
    ''' <param name="pnr"></param>
    ''' <remarks></remarks>
    Private Sub AddDatarow(ByRef dt As DataTable, ByVal ident As String, ByVal pnr As String)
        ' The target table must have ident and pnr columns, as the table from LoadCombo does.
        Dim row As DataRow
        row = dt.NewRow()
        row("ident") = ident
        row("pnr") = pnr
        dt.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Content Click ( Löschen )
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgZusatz_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZusatz.CellContentClick
        Try
            ' Clicks on header cells give index -1 and are skipped.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim row As DataGridViewRow = dgZusatz.Rows(e.RowIndex)

                'Nach Spaltennamen
                Select Case dgZusatz.Columns(e.ColumnIndex).Name

                    Case "colDelete"
                        If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' The grid reloads only when the delete reports success, so a failed
                            ' delete leaves the displayed rows unchanged.
                            If Dblayer.DeleteOffenesProjektByAutoid(m_ds, row.Cells("colautoid").Value) Then
                                MsgBox("Löschen erfolgreich", MsgBoxStyle.Information)
                                LoadDg()
                            End If
                        End If

                End Select
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FOffeneProjekte), "Fehler beim Auswählen eines Eintrages", ex)
        End Try
    End Sub

    Private Sub dgZusatz_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgZusatz.CellFormatting
        ' Mono's combo box cell shows the stored pnr; .NET shows the entry's ident.
        Dim cmb = TryCast(dgZusatz.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
        If cmb IsNot Nothing AndAlso cmb.DataSource IsNot Nothing Then
            ' The match uses Equals on the boxed values, so both the type and the value must
            ' agree. For example, a cell holding "P12" finds the entry whose pnr is "P12", but
            ' DBNull or an unknown number finds nothing.
            Dim entry = DirectCast(cmb.DataSource, DataTable).Rows.Cast(Of DataRow).FirstOrDefault(Function(r) r("pnr").Equals(e.Value))
            ' Both statements after Then run only when an entry was found; otherwise the raw value
            ' is shown.
            If entry IsNot Nothing Then e.Value = entry("ident") : e.FormattingApplied = True
        End If
    End Sub

    Private Sub dgZusatz_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgZusatz.CellValueChanged
        ' Every committed cell change sets the unsaved flag that cmdClose_Click checks.
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' Both a description and a real property are required; the placeholder's value -1
            ' fails the second test.
            If tbBeschreibung.Text <> String.Empty AndAlso cmbLiegenschaft.SelectedValue <> -1 Then
                ' A failed insert has shown its message; the description stays for another try.
                If Dblayer.InsertOffenesProjekt(m_ds, tbBeschreibung.Text, cmbLiegenschaft.SelectedValue) Then
                    MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
                    tbBeschreibung.Text = ""
                    LoadDg()
                End If
            Else
                MsgBox("Beschreibung muss ausgefüllt sein bzw. eine Liegenschaft ausgwewählt.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FOffeneProjekte), "Fehler beim Einfügen eines Eintrages", ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        ' The enabled state of cmdSave serves as the only unsaved-changes flag.
        If cmdSave.Enabled Then
            MsgBox("Daten wurden noch nicht gespeichert!", MsgBoxStyle.Exclamation)
        Else
            Me.Close()
        End If

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        ' The button stays enabled when an update fails, so cmdClose still refuses to close.
        If Speichern() Then cmdSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Speichern
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Speichern() As Boolean
        Try
            ' Only Modified rows are sent; Added and Deleted rows fall through the Select.
            ' AcceptChanges is not called, so rows remain Modified and a later save sends them
            ' again.
            For Each r As DataRow In m_dt.Rows
                Select Case r.RowState
                    Case DataRowState.Modified
                        Dim datrMeldeDatum As Nullable(Of DateTime) = Nothing
                        Dim datrErinnerung As Nullable(Of DateTime) = Nothing
                        Dim datrErledigtAm As Nullable(Of DateTime) = Nothing


                        ' DBNull dates become Nothing before they go to the update.
                        If Not IsDBNull(r("meldedatum")) Then datrMeldeDatum = r("meldedatum")
                        If Not IsDBNull(r("erinnerung")) Then datrErinnerung = r("erinnerung")
                        If Not IsDBNull(r("erledigtam")) Then datrErledigtAm = r("erledigtam")


                        ' m_UserID is passed with every updated row.
                        ' A failed update has shown its message; saving stops there.
                        If Not Dblayer.UpdateOffenesProjekt(m_ds, r("autoid"), datrMeldeDatum, r("gemeldetVon").ToString, r("bearbeitetVon").ToString, r("datenpfad").ToString, datrErinnerung, datrErledigtAm,
                                                     r("erledigtvon").ToString, r("anmerkung").ToString, m_UserID, r("beschreibung").ToString, r("LIEGID").ToString) Then Return False

                End Select

            Next
            ' This message also appears when no row was modified.
            MsgBox("Update erfolgreich.", MsgBoxStyle.Information)
            Return True
        Catch ex As Exception
            LogHandler.ShowError(GetType(FOffeneProjekte), "Fehler beim Speichern", ex)
        End Try
        ' This line is reached only after an exception, which has already been shown.
        Return False
    End Function

    Private Sub cmbLiegenschaft_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmbLiegenschaft.SelectedValueChanged
        ' The reload replaces m_dt, so edits in the previous table are not part of a later save,
        ' although cmdSave stays enabled.
        LoadDg()
    End Sub

    Private Sub chkAlleAnzeigen_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAlleAnzeigen.CheckedChanged
        ' This handler reloads the same way as the property filter and has the same effect on
        ' unsaved edits.
        LoadDg()
    End Sub
End Class
