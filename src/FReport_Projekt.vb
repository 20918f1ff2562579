' Collects a project selection, category filters and a year range, and turns them into reports.
' Some reports open a report window fed with named SQL parameters; others fill a new Excel
' worksheet with completion flags for each project. Load prepares the category table, then fills
' the category combo and the grid columns, then sets buttons by group level. Category picks flow
' from cbKategorie to cbInhalte and on into m_dtKat and m_ListKatAutoID, which the cost comparison
' reads. The Excel buttons read the project rows passed in as dtnode. Option Strict Off lets the
' Object-typed Excel calls bind at run time.
Option Strict Off
Option Explicit On

Imports TORTERIO.XMLStructure.XMLData
Imports TORTERIO.XMLStructure.SharedStructures
Imports TORTERIO.Oracle.DBStructure.Parameters


Friend Class FReport_Projekt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Definieren eines Datenstroms, der durch andere Klassen abonniert werden kann
    ''' </summary>
    ''' <remarks></remarks>
    Public Event CloseWindow As EventHandler

    ''' <summary>
    ''' Every query runs against this source, and its Connection is handed to each report window.
    ''' </summary>
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Comma-separated project numbers with a trailing comma, for example "4711,4712,". The
    ''' constructor value is replaced as soon as a report button rebuilds it from
    ''' PMMain.SelectedProjekts.
    ''' </summary>
    Private m_projektIds As String
    ''' <summary>
    ''' A fresh GUID per instance, so two open copies of this form never share an ID.
    ''' </summary>
    Private m_Id As String

    ''' <summary>
    ''' Backing table for dgKategorie. Its columns are added in Load and rows are added in
    ''' cmdAdd_Click; Columns.Add without a type makes each column a String.
    ''' </summary>
    Private m_dtKat As New DataTable
    ''' <summary>
    ''' Autoids of the entries listed in dgKategorie, kept in step with the grid rows. They serve as
    ''' the duplicate check and as the category filter for the cost comparison.
    ''' </summary>
    Private m_ListKatAutoID As New List(Of Integer)

    ''' <summary>
    ''' Read once at construction, so later changes to the user's rights are not seen by this form.
    ''' </summary>
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_pnr As String = ""
    ''' <summary>
    ''' The same DataTable object the caller passed, not a copy. Rows removed for group level 500 in
    ''' the Excel reports are gone for later clicks too.
    ''' </summary>
    Private m_dtNode As DataTable

    ''' <summary>Gibt die ID des bereichs zurück</summary>
    ''' <value></value>
    ''' <returns>Gibt die ID des bereichs zurück</returns> 
    Public ReadOnly Property ID() As String
        Get
            ID = m_Id
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first, because tbendjahr is set at the end and would not exist
    ''' before it.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, ByVal projectID As String, ByVal dtnode As DataTable)
        InitializeComponent()
        m_datasource = ds
        m_dtNode = dtnode
        m_Id = System.Guid.NewGuid().ToString()
        m_projektIds = projectID
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")
        m_pnr = DRARALIOSecurityProvider.CurrentUser.PNR
        ' Only the end year gets a default, the current year; the start year keeps its designer
        ' value.
        tbendjahr.Value = Now.Year
    End Sub

    ''' <summary>
    ''' The order of the steps matters. The columns must exist before cmdAdd_Click adds rows, and
    ''' the combo must be bound before a category can be chosen. An exception that escapes a step
    ''' stops the steps after it.
    ''' </summary>
    Private Sub FReport_Projekt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' These names must match the data property names given to the grid columns in
            ' LoadStruktur, or the grid will not show the values.
            m_dtKat.Columns.Add("Kategorie")
            m_dtKat.Columns.Add("Inhalt")
            m_dtKat.Columns.Add("autoid")
            LoadCombo()
            LoadStruktur()
            LoadDaten()
            LoadBerechtigung()
        Catch ex As Exception
            MsgBox("Fehler beim Laden. " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' DisplayMember and ValueMember are set before DataSource, so the binding uses them from the
    ''' start.
    ''' </summary>
    Private Sub LoadCombo()
        Try
            Dim dtKategorien As DataTable = Dblayer.GetKategorien(m_datasource, 0)
            cbKategorie.DisplayMember = "langtext"
            cbKategorie.ValueMember = "autoid"
            ' The placeholder uses autoid -1, the sentinel that cmdAdd_Click and
            ' cbKategorie_SelectedIndexChanged test for "no category chosen". InsertAt 0 makes it
            ' the first item.
            Dim row As DataRow = dtKategorien.NewRow()
            row("autoid") = "-1"
            row("langtext") = "--- Bitte wählen --- "
            dtKategorien.Rows.InsertAt(row, 0)
            cbKategorie.DataSource = dtKategorien
        Catch ex As Exception
            MsgBox("Fehler beim Befüllen der Combobox. " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The grid column names colAutoID and colDelete are what dgKategorie_CellContentClick looks
    ''' up, so renaming them breaks deleting. An exception here is swallowed, and the grid keeps
    ''' whatever columns were already added.
    ''' </summary>
    Private Sub LoadStruktur()
        Try
            PMMain.AddTextboxColumnToDG(dgKategorie, "colKategorie", "Kategorie", "Kategorie", 100, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgKategorie, "ColInhalte", "Inhalt", "Inhalt", 100, 100, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgKategorie, "colAutoID", "AutoID", "autoid", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.dgAddDeleteColumn(dgKategorie)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadDaten()
    End Sub

    ''' <summary>
    ''' Group levels 700 and 900 lose the open-data export, and level 100 gets project controlling.
    ''' Any other level keeps the buttons as the designer set them.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            If m_SecPolicy.GroupLevel = 700 OrElse m_SecPolicy.GroupLevel = 900 Then
                cmdOffenDaten.Enabled = False
            ElseIf m_SecPolicy.GroupLevel = 100 Then
                cmdProjektcontrolling.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        RaiseEvent CloseWindow(Me, New EventArgs())
        Close()
    End Sub

    ''' <summary>
    ''' Adds the chosen entry of cbInhalte to the grid. An entry already listed gives a message, and
    ''' nothing is added while the category placeholder is selected. Exceptions are swallowed.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' Duplicates are judged by the entry's autoid, not by its text. With no entry
            ' selected, CInt(Nothing) gives 0.
            If Not m_ListKatAutoID.Contains(CInt(cbInhalte.SelectedValue)) Then
                If cbKategorie.SelectedValue <> -1 Then
                    Dim row As DataRow = m_dtKat.NewRow()
                    row("autoid") = cbInhalte.SelectedValue
                    row("Kategorie") = cbKategorie.Text
                    row("Inhalt") = cbInhalte.Text
                    m_dtKat.Rows.Add(row)
                    ' Binding again to the same table is harmless. The first add is what attaches
                    ' the grid to m_dtKat.
                    dgKategorie.DataSource = m_dtKat
                    ' The autoid is recorded only after the row exists, so the list and the grid
                    ' stay in step.
                    m_ListKatAutoID.Add(CInt(cbInhalte.SelectedValue))
                End If
            Else
                MsgBox("Eintrag bereits in der Auflistung", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills cbInhalte with the lookup entries of the chosen category. If the category has no
    ''' entries, cbInhalte is left bound to its previous list.
    ''' </summary>
    Private Sub cbKategorie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbKategorie.SelectedIndexChanged
        Try
            Dim dtInhalte As New DataTable
            ' With Option Strict Off, SelectedValue is compared after conversion, so an autoid of
            ' -1 matches "-1" whether it arrives as a number or as text.
            If cbKategorie.SelectedValue <> "-1" Then
                dtInhalte = Dblayer.GetLookupeintraege(m_datasource, "Kategorie", CInt(cbKategorie.SelectedValue))
                If dtInhalte.Rows.Count > 0 Then
                    cbInhalte.DataSource = dtInhalte
                    cbInhalte.DisplayMember = "lookupeintrag"
                    cbInhalte.ValueMember = "autoid"
                End If
            Else
                ' Binding a new empty table clears cbInhalte when the placeholder is selected
                ' again.
                cbInhalte.DataSource = dtInhalte
            End If
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub cbInhalte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInhalte.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Header clicks carry RowIndex -1 and are ignored, like clicks in any column but colDelete.
    ''' </summary>
    Private Sub dgKategorie_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKategorie.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgKategorie.Columns(e.ColumnIndex).Name = "colDelete" Then
            Dim row As DataGridViewRow = dgKategorie.Rows(e.RowIndex)
            ' The autoid is read before the row is removed, because afterwards the cell is gone.
            ' Remove takes out the single matching entry, as cmdAdd_Click never lets duplicates
            ' in.
            m_ListKatAutoID.Remove(CInt(dgKategorie.Rows(e.RowIndex).Cells("colAutoID").Value))
            dgKategorie.Rows.Remove(row)
        End If
    End Sub

    ''' <summary>
    ''' Runs the Baukostenindex report for the year range alone. Selected projects and categories
    ''' are not passed.
    ''' </summary>
    Private Sub cmdBaukostenindex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBaukostenindex.Click
        Try
            ' Every report window in this form gets this same single fixed entry.
            Dim kostenstellen() As String = {"000000-000-000"}
            Dim reportsPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
            Dim frmReport As New TORTERIO.BLL.DRARALIO.FReports(reportsPath, "PRO", kostenstellen, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, TORTERIO.BLL.DRARALIO.ReportWindowStyle.Normal, TORTERIO.BLL.DRARALIO.EnumReportAusgabe.Bildschirm)
            frmReport.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.Projekt
            frmReport.StartPosition = FormStartPosition.CenterScreen
            ' The year controls are passed as text, for example "2015" and "2024".
            frmReport.SQLParameters.Add("@startyear", tbStartjahr.Value.ToString())
            frmReport.SQLParameters.Add("@endyear", tbendjahr.Value.ToString())
            frmReport.SelectedReport = "Baukostenindex"
            frmReport.SelectReportEnabled = False
            frmReport.Show()
            ' Show comes before RunReport, so the window is on screen when the report runs.
            frmReport.RunReport()
        Catch ex As Exception
            MsgBox("Fehler beim Anzeigen des Formulars. " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the cost report for exactly one selected project. With "4711," the split gives {"4711"}
    ''' and the report runs; with "4711,4712," the length is 2 and the user is asked for one
    ''' project. With nothing selected, the empty string splits to {""} of length 1, but the empty
    ''' check fails and the same message appears.
    ''' </summary>
    Private Sub cmdKostenbericht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKostenbericht.Click
        Try
            m_projektIds = ""
            If PMMain.SelectedProjekts.Count > 0 Then
                For Each projekt As String In PMMain.SelectedProjekts
                    m_projektIds &= projekt & ","
                Next
            End If
            Dim abgeschlossen As Boolean = True
            Dim projekte() As String = m_projektIds.TrimEnd(","c).Split(","c)
            If m_projektIds <> String.Empty AndAlso projekte.Length = 1 Then
                ' Every returned row must carry the status PMMain.TechnischAbgeschlossen, and a
                ' null status counts as not closed. No rows at all leaves abgeschlossen True.
                Dim dtBasisdaten As DataTable = Dblayer.GetProjektBasisdatenByProjektnr(m_datasource, m_projektIds.TrimEnd(","c))
                If dtBasisdaten.Rows.Count > 0 Then
                    For Each row As DataRow In dtBasisdaten.Rows
                        If IsDBNull(row("systemstatus")) OrElse row("systemstatus") <> PMMain.TechnischAbgeschlossen Then
                            abgeschlossen = False
                        End If
                    Next
                End If
                ' AndAlso binds tighter than OrElse. The report runs if the project is closed, or
                ' the user has level 100 with write, or level 600 with write.
                If abgeschlossen OrElse (m_SecPolicy.GroupLevel = 100 AndAlso m_SecPolicy.AllowWrite OrElse m_SecPolicy.GroupLevel = 600 AndAlso m_SecPolicy.AllowWrite) Then
                    Dim kostenstellen() As String = {"000000-000-000"}
                    Dim reportsPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
                    Dim frmReport As New TORTERIO.BLL.DRARALIO.FReports(reportsPath, "PRO", kostenstellen, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, TORTERIO.BLL.DRARALIO.ReportWindowStyle.Normal, TORTERIO.BLL.DRARALIO.EnumReportAusgabe.Bildschirm)
                    frmReport.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.Projekt
                    ' The single project number is passed without its trailing comma.
                    frmReport.SQLParameters.Add("@projects", m_projektIds.TrimEnd(","c))
                    If chkDauer.Checked Then
                        ' With chkDauer checked, the fixed range 1950 to 9999 replaces the year
                        ' fields, so no later year is left out.
                        frmReport.SQLParameters.Add("@startyear", "1950")
                        frmReport.SQLParameters.Add("@endyear", "9999")
                    Else
                        frmReport.SQLParameters.Add("@startyear", tbStartjahr.Value.ToString())
                        frmReport.SQLParameters.Add("@endyear", tbendjahr.Value.ToString())
                    End If
                    frmReport.SelectedReport = "Projektskostenbericht"
                    frmReport.SelectReportEnabled = False
                    frmReport.Show()
                    frmReport.RunReport()
                Else
                    MsgBox("Technisch noch nicht abgeschlossen. ", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Bitte nur ein Projekt auswählen. ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FReport_Projekt), "Fehler beim Report (Projektskostenbericht) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the cost comparison. It collects the selected projects, narrows them by the chosen
    ''' categories, and requires them closed unless the user has the rights. It then picks the
    ''' projects to report by year and checks two completeness flags for most users. Only then does
    ''' it start Projektskostenvergleich.
    ''' </summary>
    Private Sub cmdBaukostenreporting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBaukostenreporting.Click
        Try
            m_projektIds = ""
            Dim projektDefinitionen As String = ""
            Dim vollstaendig As Boolean = True
            If PMMain.SelectedProjekts.Count > 0 Then
                For Each projekt As String In PMMain.SelectedProjekts
                    m_projektIds &= projekt & ","
                    ' Builds a quoted SQL list, for example 4711 and 4712 give "'4711','4712'".
                    ' Single quotes are doubled, so O'1 becomes 'O''1'.
                    projektDefinitionen = projektDefinitionen & "'" & Replace(projekt, "'", "''") & "',"
                Next
            End If
            projektDefinitionen = projektDefinitionen.TrimEnd(","c)
            Dim reportProjekte As String = ""
            If m_projektIds <> String.Empty Then
                Dim abgeschlossen As Boolean = True
                Dim projekte() As String = m_projektIds.TrimEnd(","c).Split(","c)
                Dim sql As String = ""
                Dim katIds As String = ""
                If m_ListKatAutoID.Count > 0 Then
                    Dim projektIdListe As String = ""
                    ' The Integer list is read as strings through implicit conversion. {3, 7}
                    ' gives "3,7,".
                    For Each katId As String In m_ListKatAutoID
                        katIds = katIds & katId & ","
                    Next
                    ' Selects the selected projects whose AutoID is linked in
                    ' T_BAUP_KategorieProjekt to any chosen lookup id.
                    sql = "select Projektnr from T_BAUP_PROJEKTDATEN where AutoID in (select projektid from T_BAUP_KategorieProjekt where LookupID in (" & katIds.TrimEnd(","c) & "))"
                    sql = sql & " and Projektnr in (" & projektDefinitionen & ")"
                    Dim dtKategorieProjekte As DataTable = m_datasource.RunQuery(sql)
                    For Each katRow As DataRow In dtKategorieProjekte.Rows
                        projektIdListe &= katRow("projektnr") & ","
                    Next
                    ' From here on, projekte holds the numbers of the selected projects that carry
                    ' one of the chosen categories. If none does, the list becomes one empty
                    ' element and the check below fails.
                    projekte = projektIdListe.TrimEnd(","c).Split(","c)
                End If
                For i As Integer = 0 To projekte.Length - 1
                    If projekte(i) <> String.Empty Then
                        ' CInt makes a non-numeric project number throw, which ends in the
                        ' ShowError handler. A status row that is null or not
                        ' PMMain.TechnischAbgeschlossen clears abgeschlossen.
                        Dim dtTechnAbg As DataTable = Dblayer.GetTechnAbgByProjektnr(m_datasource, CInt(projekte(i)))
                        If dtTechnAbg.Rows.Count > 0 Then
                            For Each statusRow As DataRow In dtTechnAbg.Rows
                                If IsDBNull(statusRow("systemstatus")) OrElse statusRow("systemstatus") <> PMMain.TechnischAbgeschlossen Then
                                    abgeschlossen = False
                                End If
                            Next
                        End If
                    Else
                        abgeschlossen = False
                    End If
                Next
                ' This is the same rights rule as in cmdKostenbericht_Click: closed, or level 100
                ' or 600 with write.
                If abgeschlossen OrElse (m_SecPolicy.GroupLevel = 100 AndAlso m_SecPolicy.AllowWrite OrElse m_SecPolicy.GroupLevel = 600 AndAlso m_SecPolicy.AllowWrite) Then
                    Dim kostenstellen() As String = {"000000-000-000"}
                    Dim reportsPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
                    Dim frmReport As New TORTERIO.BLL.DRARALIO.FReports(reportsPath, "PRO", kostenstellen, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, TORTERIO.BLL.DRARALIO.ReportWindowStyle.Normal, TORTERIO.BLL.DRARALIO.EnumReportAusgabe.Bildschirm)
                    ' Gives AppDataPath\Templates. Projektkostenreport passes AppDataPath itself.
                    Dim templatePfad As String = System.IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.AppDataPath, "Templates")
                    frmReport.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.Projekt
                    ' With chkJahre checked, only projects with a row in t_baup_sap_projekte in
                    ' the year range are reported. SUBSTRING from position 4 drops the first three
                    ' characters, so "ABC4711" is compared as "4711". Both branches start from all
                    ' selected projects; the category narrowing above only feeds the closed check,
                    ' and the categories reach the report as @kats.
                    If chkJahre.Checked Then
                        Dim sqlJahre As String = "select distinct SUBSTRING(projektdefinition,4,len(projektdefinition)) as projdef " & vbCrLf
                        sqlJahre = sqlJahre & "From t_baup_sap_projekte where SUBSTRING(projektdefinition,4,len(projektdefinition)) in (" & projektDefinitionen & ")" & vbCrLf
                        ' jahr is compared with quoted text bounds, for example jahr >= '2015' and
                        ' jahr <= '2024'.
                        sqlJahre = sqlJahre & " and jahr >='" & tbStartjahr.Value.ToString() & "' and jahr <='" & tbendjahr.Value.ToString() & "'" & vbCrLf
                        Dim dtJahre As DataTable = m_datasource.RunQuery(sqlJahre)
                        If dtJahre.Rows.Count > 0 Then
                            For Each jahrRow As DataRow In dtJahre.Rows
                                reportProjekte &= jahrRow("projdef") & ","
                            Next
                        End If
                    Else
                        ' Keeps the trailing comma, which is trimmed before the parameter is
                        ' added.
                        reportProjekte = m_projektIds
                    End If
                    ' Level 100 with write skips this check. Level 600 with write passes the
                    ' closed check but is still checked here.
                    If m_SecPolicy.GroupLevel <> 100 OrElse Not m_SecPolicy.AllowWrite Then
                        Dim projektNummern() As String = m_projektIds.TrimEnd(","c).Split(","c)
                        For j As Integer = 0 To projektNummern.Length - 1
                            ' One query per selected project. Bezugsgroessen_vollstaendig must be
                            ' True for every project; a missing row, a null or False clears
                            ' vollstaendig.
                            Dim sqlBezug As String = "select Bezugsgroessen_vollstaendig from t_baup_projektdaten where projektnr='" & Replace(projektNummern(j), "'", "''") & "'"
                            Dim dtBezug As DataTable = m_datasource.RunQuery(sqlBezug)
                            ' OrElse stops before Rows(0) is read when the query returned no row.
                            If dtBezug.Rows.Count = 0 OrElse IsDBNull(dtBezug.Rows(0)("Bezugsgroessen_vollstaendig")) OrElse dtBezug.Rows(0)("Bezugsgroessen_vollstaendig") = False Then
                                vollstaendig = False
                            End If
                        Next
                        For k As Integer = 0 To projektNummern.Length - 1
                            ' The same rule applies to bauleiter_vollstaendig. The message below
                            ' covers a failure of either flag.
                            Dim sqlBauleiter As String = "select bauleiter_vollstaendig from t_baup_projektdaten where projektnr='" & Replace(projektNummern(k), "'", "''") & "'"
                            Dim dtBauleiter As DataTable = m_datasource.RunQuery(sqlBauleiter)
                            If dtBauleiter.Rows.Count = 0 OrElse IsDBNull(dtBauleiter.Rows(0)("bauleiter_vollstaendig")) OrElse dtBauleiter.Rows(0)("bauleiter_vollstaendig") = False Then
                                vollstaendig = False
                            End If
                        Next
                    End If
                    If vollstaendig Then
                        reportProjekte = reportProjekte.TrimEnd(","c)
                        ' An empty list here means the year filter found no selected project in
                        ' the range.
                        If reportProjekte <> String.Empty Then
                            frmReport.SQLParameters.Add("@projects", reportProjekte)
                            frmReport.SQLParameters.Add("@TempPfad", templatePfad)
                            frmReport.SQLParameters.Add("@startjahr", tbStartjahr.Value.ToString())
                            frmReport.SQLParameters.Add("@endjahr", tbendjahr.Value.ToString())
                            frmReport.SQLParameters.Add("@basisjahr", tbBasisJahr.Value.ToString())
                            frmReport.SQLParameters.Add("@basismonat", tbBasisMonat.Value.ToString())
                            ' @kats carries the chosen autoids, for example "3,7", or an empty
                            ' string when none are listed.
                            If m_ListKatAutoID.Count > 0 Then
                                Dim kats As String = ""
                                For Each kat As String In m_ListKatAutoID
                                    kats = kats & kat & ","
                                Next
                                frmReport.SQLParameters.Add("@kats", kats.TrimEnd(","c))
                            Else
                                frmReport.SQLParameters.Add("@kats", String.Empty)
                            End If
                            frmReport.SelectedReport = "Projektskostenvergleich"
                            ' Only this report leaves report selection enabled in the window.
                            frmReport.SelectReportEnabled = True
                            frmReport.Show()
                            frmReport.RunReport()
                        Else
                            MsgBox("Es befindet sich kein Projekt in diesem Zeitraum.", MsgBoxStyle.Information)
                        End If
                    Else
                        MsgBox("Bezugsgrößen oder Baubeschreibung wurden noch nicht abgeschlossen.", MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("Ein Projekt wurde noch nicht technisch abgeschlossen bzw. haben Sie keine entsprechende Berechtigung.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Es wurde kein Projekt ausgewählt. ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FReport_Projekt), "Fehler beim Report (Projektskostenvergleich) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an Excel sheet of completion flags for the rows in m_dtNode. It first maps project
    ''' numbers to construction leaders and liegid values to CAD support names, and drops unreadable
    ''' rows for level 500. It then fills a 2-D array and writes it back to the sheet in one
    ''' assignment.
    ''' </summary>
    Private Sub cmdOffenDaten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOffenDaten.Click
        Try
            Dim xlApp As Object = CreateObject("Excel.Application")
            xlApp.Visible = True
            xlApp.Workbooks.Add()
            Dim xlSheet As Object = xlApp.Worksheets(1)
            Dim bauleiter As New Dictionary(Of Integer, String)
            Dim dtBauleiter As DataTable = Dblayer.GetBauleiter(m_datasource)
            Dim betreuer As Dictionary(Of Integer, String)
            Dim dtBearbeiter As DataTable
            Dim dtProjekte As DataTable
            Dim zeilen As Integer
            Dim werte As Array
            Dim zeile As Integer
            For Each blRow As DataRow In dtBauleiter.Rows
                ' Only values of one to seven characters are used; longer ones add no leader.
                If blRow("veranw_pnr").ToString().Length > 0 AndAlso blRow("veranw_pnr").ToString().Length <= 7 Then
                    ' The last character of veranw_pnr is dropped and the rest is left-padded with
                    ' zeros to 7 digits. For example 123456X becomes 0123456; before the lookup.
                    ' An empty or null value names no leader and is skipped.
                    Dim pnr As String = blRow("veranw_pnr").ToString().Substring(0, blRow("veranw_pnr").ToString().Length - 1)
                    Dim nullen As String = New String("0"c, 7 - pnr.Length)
                    ' The padded number is passed as a one-item list ending in ";", with ";" as
                    ' separator.
                    Dim bauleiterName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, nullen & pnr & ";", ";")
                    ' The first row for a numeric projektnr wins. Later rows for the same project
                    ' and non-numeric numbers are ignored.
                    If IsNumeric(blRow("projektnr")) AndAlso Not bauleiter.ContainsKey(CInt(blRow("projektnr"))) Then
                        bauleiter.Add(CInt(blRow("projektnr")), bauleiterName)
                    End If
                End If
            Next
            betreuer = New Dictionary(Of Integer, String)
            dtBearbeiter = Dblayer.GetFMSBearbeiter(m_datasource)
            For Each bearbRow As DataRow In dtBearbeiter.Rows
                Dim betreuerName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, CStr(bearbRow("cafm_betr")), ";")
                ' Keyed by liegid, the map is looked up with each project's rkv_id further down.
                If Not betreuer.ContainsKey(CInt(bearbRow("liegid"))) Then
                    betreuer.Add(CInt(bearbRow("liegid")), betreuerName)
                End If
            Next
            dtProjekte = m_dtNode
            If m_SecPolicy.GroupLevel = 500 Then
                ' Rows are collected first and removed after the loop, because removing rows
                ' inside For Each over the same collection throws. A failing permission lookup
                ' removes the row as well, as no read right is known for it.
                Dim entfernen As New ArrayList
                For Each nodeRow As DataRow In dtProjekte.Rows
                    Try
                        If Not DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Projektmanagement", nodeRow("rkv_id").ToString() & "").AllowRead Then
                            entfernen.Add(nodeRow)
                        End If
                    Catch exRow As Exception
                        entfernen.Add(nodeRow)
                    End Try
                Next
                For Each delRow As DataRow In entfernen
                    dtProjekte.Rows.Remove(delRow)
                Next
            End If
            ' Sizes the range as rows plus 10. For 25 projects that is A1:AZ35: a header in row 1,
            ' data in rows 2 to 26, and the rest empty.
            zeilen = dtProjekte.Rows.Count + 10
            werte = xlSheet.UsedRange.Value2
            ' Value2 of a multi-cell range is a 1-based 2-D array, so werte(1, 1) is cell A1.
            werte = xlSheet.Range("A1:AZ" & zeilen & "").Value2
            zeile = 1
            werte(zeile, 1) = "Projektnummer"
            werte(zeile, 2) = "Projektname"
            werte(zeile, 3) = "Plandaten abgeschlossen"
            werte(zeile, 4) = "Bezugsgrößen abgeschlossen"
            werte(zeile, 5) = "Status abgeschlossen"
            werte(zeile, 6) = "Bestandspläne abgeschlossen"
            werte(zeile, 7) = "Bauprojektsleiter"
            werte(zeile, 8) = "CAD-Projektbetreuung"
            zeile += 1
            For Each row As DataRow In dtProjekte.Rows
                werte(zeile, 1) = row("projektnr")
                werte(zeile, 2) = row("projektname")
                ' A null or False flag shows "Nein"; anything else shows "Ja".
                If IsDBNull(row("plandaten_vollstaendig")) OrElse row("plandaten_vollstaendig") = False Then
                    werte(zeile, 3) = "Nein"
                Else
                    werte(zeile, 3) = "Ja"
                End If
                If IsDBNull(row("bezugsgroessen_vollstaendig")) OrElse row("bezugsgroessen_vollstaendig") = False Then
                    werte(zeile, 4) = "Nein"
                Else
                    werte(zeile, 4) = "Ja"
                End If
                ' "Ja" needs cnttabg to be non-null, nonzero and equal to cnt. With cnt 4, a
                ' cnttabg of 4 gives "Ja" and 3 gives "Nein". A cnttabg of 0 gives "Nein" because
                ' 0 equals False.
                If IsDBNull(row("cnttabg")) OrElse row("cnttabg") = False OrElse row("cnttabg") <> row("cnt") Then
                    werte(zeile, 5) = "Nein"
                Else
                    werte(zeile, 5) = "Ja"
                End If
                ' Both spellings reach the same column, since DataRow lookup by name falls back to
                ' a case-insensitive match. A null or empty value shows "Nein".
                If IsDBNull(row("plandaten_bestand")) OrElse row("plandaten_Bestand") = String.Empty Then
                    werte(zeile, 6) = "Nein"
                Else
                    werte(zeile, 6) = "Ja"
                End If
                ' Projects without an entry in the map leave the cell empty; the same holds for
                ' the CAD column.
                If bauleiter.ContainsKey(CInt(row("projektnr"))) Then
                    werte(zeile, 7) = bauleiter(CInt(row("projektnr")))
                End If
                If betreuer.ContainsKey(CInt(row("rkv_id"))) Then
                    werte(zeile, 8) = betreuer(CInt(row("rkv_id")))
                End If
                zeile += 1
            Next
            ' One write-back sets the whole block, instead of one COM call per cell.
            xlSheet.Range("A1:AZ" & zeilen & "").Value2 = werte
            xlSheet.Columns("A:H").EntireColumn.AutoFit()
            ' The form stays topmost only while the success message is open.
            TopMost = True
            MsgBox("Report erfolgreich. ", MsgBoxStyle.Information)
            TopMost = False
        Catch ex As Exception
            MsgBox("Fehler beim Report. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as cmdOffenDaten_Click, with six columns: the construction description flag, the
    ''' status, the leader and CAD support.
    ''' </summary>
    Private Sub cmdOffeneDatenBauleiter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOffeneDatenBauleiter.Click
        Try
            Dim xlApp As Object = CreateObject("Excel.Application")
            xlApp.Visible = True
            xlApp.Workbooks.Add()
            Dim xlSheet As Object = xlApp.Worksheets(1)
            Dim bauleiter As New Dictionary(Of Integer, String)
            Dim dtBauleiter As DataTable = Dblayer.GetBauleiter(m_datasource)
            Dim betreuer As Dictionary(Of Integer, String)
            Dim dtBearbeiter As DataTable
            Dim dtProjekte As DataTable
            Dim zeilen As Integer
            Dim werte As Array
            Dim zeile As Integer
            For Each blRow As DataRow In dtBauleiter.Rows
                If blRow("veranw_pnr").ToString().Length > 0 AndAlso blRow("veranw_pnr").ToString().Length <= 7 Then
                    Dim pnr As String = blRow("veranw_pnr").ToString().Substring(0, blRow("veranw_pnr").ToString().Length - 1)
                    Dim nullen As String = New String("0"c, 7 - pnr.Length)
                    Dim bauleiterName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, nullen & pnr & ";", ";")
                    If IsNumeric(blRow("projektnr")) AndAlso Not bauleiter.ContainsKey(CInt(blRow("projektnr"))) Then
                        bauleiter.Add(CInt(blRow("projektnr")), bauleiterName)
                    End If
                End If
            Next
            betreuer = New Dictionary(Of Integer, String)
            dtBearbeiter = Dblayer.GetFMSBearbeiter(m_datasource)
            For Each bearbRow As DataRow In dtBearbeiter.Rows
                Dim betreuerName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, CStr(bearbRow("cafm_betr")), ";")
                If Not betreuer.ContainsKey(CInt(bearbRow("liegid"))) Then
                    betreuer.Add(CInt(bearbRow("liegid")), betreuerName)
                End If
            Next
            dtProjekte = m_dtNode
            If m_SecPolicy.GroupLevel = 500 Then
                Dim entfernen As New ArrayList
                For Each nodeRow As DataRow In dtProjekte.Rows
                    Try
                        If Not DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Projektmanagement", nodeRow("rkv_id").ToString() & "").AllowRead Then
                            entfernen.Add(nodeRow)
                        End If
                    Catch exRow As Exception
                        entfernen.Add(nodeRow)
                    End Try
                Next
                For Each delRow As DataRow In entfernen
                    dtProjekte.Rows.Remove(delRow)
                Next
            End If
            zeilen = dtProjekte.Rows.Count + 10
            werte = xlSheet.UsedRange.Value2
            werte = xlSheet.Range("A1:AZ" & zeilen & "").Value2
            zeile = 1
            werte(zeile, 1) = "Projektnummer"
            werte(zeile, 2) = "Projektname"
            werte(zeile, 3) = "Baubeschreibung abgeschlossen"
            werte(zeile, 4) = "Status abgeschlossen"
            werte(zeile, 5) = "Bauprojektleiter"
            werte(zeile, 6) = "CAD-Projektbetreuung"
            zeile += 1
            For Each row As DataRow In dtProjekte.Rows
                werte(zeile, 1) = row("projektnr")
                werte(zeile, 2) = row("projektname")
                ' This is the same bauleiter_vollstaendig flag that the cost comparison requires
                ' for most users.
                If IsDBNull(row("bauleiter_vollstaendig")) OrElse row("bauleiter_vollstaendig") = False Then
                    werte(zeile, 3) = "Nein"
                Else
                    werte(zeile, 3) = "Ja"
                End If
                If IsDBNull(row("cnttabg")) OrElse row("cnttabg") = False OrElse row("cnttabg") <> row("cnt") Then
                    werte(zeile, 4) = "Nein"
                Else
                    werte(zeile, 4) = "Ja"
                End If
                If bauleiter.ContainsKey(CInt(row("projektnr"))) Then
                    werte(zeile, 5) = bauleiter(CInt(row("projektnr")))
                End If
                If betreuer.ContainsKey(CInt(row("rkv_id"))) Then
                    werte(zeile, 6) = betreuer(CInt(row("rkv_id")))
                End If
                zeile += 1
            Next
            xlSheet.Range("A1:AZ" & zeilen & "").Value2 = werte
            xlSheet.Columns("A:H").EntireColumn.AutoFit()
            TopMost = True
            MsgBox("Report erfolgreich. ", MsgBoxStyle.Information)
            TopMost = False
        Catch ex As Exception
            MsgBox("Fehler beim Report. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other Excel exports, but it keeps every row of m_dtNode with no level-500 filter.
    ''' It adds a column that runs one query per project.
    ''' </summary>
    Private Sub cmdProjektcontrolling_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProjektcontrolling.Click
        Dim xlApp, xlSheet As Object
        Dim bauleiter As Dictionary(Of Integer, String)
        Dim dtBauleiter As DataTable
        Dim betreuer As Dictionary(Of Integer, String)
        Dim dtBearbeiter, dtProjekte As DataTable
        Dim zeilen As Integer
        Dim werte As Array
        Dim zeile As Integer
        Try
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            xlApp.Workbooks.Add()
            xlSheet = xlApp.Worksheets(1)
            bauleiter = New Dictionary(Of Integer, String)
            dtBauleiter = Dblayer.GetBauleiter(m_datasource)
            For Each blRow As DataRow In dtBauleiter.Rows
                If blRow("veranw_pnr").ToString().Length > 0 AndAlso blRow("veranw_pnr").ToString().Length <= 7 Then
                    Dim pnr As String = blRow("veranw_pnr").ToString().Substring(0, blRow("veranw_pnr").ToString().Length - 1)
                    Dim nullen As String = New String("0"c, 7 - pnr.Length)
                    Dim bauleiterName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, nullen & pnr & ";", ";")
                    If IsNumeric(blRow("projektnr")) AndAlso Not bauleiter.ContainsKey(CInt(blRow("projektnr"))) Then
                        bauleiter.Add(CInt(blRow("projektnr")), bauleiterName)
                    End If
                End If
            Next
            betreuer = New Dictionary(Of Integer, String)
            dtBearbeiter = Dblayer.GetFMSBearbeiter(m_datasource)
            For Each bearbRow As DataRow In dtBearbeiter.Rows
                Dim betreuerName As String = TORTERIO.BLL.FMPerson.PNRs2Names(m_datasource, CStr(bearbRow("cafm_betr")), ";")
                If Not betreuer.ContainsKey(CInt(bearbRow("liegid"))) Then
                    betreuer.Add(CInt(bearbRow("liegid")), betreuerName)
                End If
            Next
            dtProjekte = m_dtNode
            zeilen = dtProjekte.Rows.Count + 10
            werte = xlSheet.UsedRange.Value2
            werte = xlSheet.Range("A1:AZ" & zeilen & "").Value2
            zeile = 1
            werte(zeile, 1) = "Projektnummer"
            werte(zeile, 2) = "Projektname"
            werte(zeile, 3) = "Umbaublock vorhanden"
            werte(zeile, 4) = "Plandaten abgeschlossen"
            werte(zeile, 5) = "Bezugsgrößen abgeschlossen"
            werte(zeile, 6) = "Status abgeschlossen"
            werte(zeile, 7) = "Bestandspläne abgeschlossen"
            werte(zeile, 8) = "Bauprojektsleiter"
            werte(zeile, 9) = "CAD-Projektbetreuung"
            zeile += 1
            For Each row As DataRow In dtProjekte.Rows
                werte(zeile, 1) = row("projektnr")
                werte(zeile, 2) = row("projektname")
                ' Looks for a current row of gewerk_id 182 whose attributes contain the project
                ' number. For project 4711 the pattern is '%Projektnummer:4711%'.
                Dim sqlUmbau As String = "select rkv_id from t_items_area where   end_date is null and  gewerk_id = 182 and attributes like '%Projektnummer:" & Replace(row("projektnr").ToString(), "'", "''") & "%'"
                ' Any matching row gives "Ja".
                If m_datasource.RunQuery(sqlUmbau).Rows.Count > 0 Then
                    werte(zeile, 3) = "Ja"
                Else
                    werte(zeile, 3) = "Nein"
                End If
                If IsDBNull(row("plandaten_vollstaendig")) OrElse row("plandaten_vollstaendig") = False Then
                    werte(zeile, 4) = "Nein"
                Else
                    werte(zeile, 4) = "Ja"
                End If
                If IsDBNull(row("bezugsgroessen_vollstaendig")) OrElse row("bezugsgroessen_vollstaendig") = False Then
                    werte(zeile, 5) = "Nein"
                Else
                    werte(zeile, 5) = "Ja"
                End If
                If IsDBNull(row("cnttabg")) OrElse row("cnttabg") = False OrElse row("cnttabg") <> row("cnt") Then
                    werte(zeile, 6) = "Nein"
                Else
                    werte(zeile, 6) = "Ja"
                End If
                If IsDBNull(row("plandaten_bestand")) OrElse row("plandaten_Bestand") = String.Empty Then
                    werte(zeile, 7) = "Nein"
                Else
                    werte(zeile, 7) = "Ja"
                End If
                If bauleiter.ContainsKey(CInt(row("projektnr"))) Then
                    werte(zeile, 8) = bauleiter(CInt(row("projektnr")))
                End If
                If betreuer.ContainsKey(CInt(row("rkv_id"))) Then
                    werte(zeile, 9) = betreuer(CInt(row("rkv_id")))
                End If
                zeile += 1
            Next
            xlSheet.Range("A1:AZ" & zeilen & "").Value2 = werte
            xlSheet.Columns("A:H").EntireColumn.AutoFit()
            TopMost = True
            MsgBox("Report erfolgreich. ", MsgBoxStyle.Information)
            TopMost = False
        Catch ex As Exception
            MsgBox("Fehler beim Report. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs Projektkostenreport for all selected projects with no closed or rights check.
    ''' "4711,4712," is passed as "4711,4712", and nothing selected gives a message instead.
    ''' </summary>
    Private Sub cmdKostenreport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKostenreport.Click
        Try
            ' m_projektIds is rebuilt from the current selection, as the other report buttons do.
            m_projektIds = ""
            If PMMain.SelectedProjekts.Count > 0 Then
                For Each projekt As String In PMMain.SelectedProjekts
                    m_projektIds &= projekt & ","
                Next
            End If
            If m_projektIds <> String.Empty Then
                Dim kostenstellen() As String = {"000000-000-000"}
                Dim reportsPath As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath
                Dim frmReport As New TORTERIO.BLL.DRARALIO.FReports(reportsPath, "PRO", kostenstellen, m_datasource.Connection, "", DRARALIOSecurityProvider.CurrentUser.Name, TORTERIO.BLL.DRARALIO.ReportWindowStyle.Normal, TORTERIO.BLL.DRARALIO.EnumReportAusgabe.Bildschirm)
                frmReport.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.Projekt
                ' AppDataPath is passed itself here, not its Templates subfolder as in the cost
                ' comparison.
                frmReport.SQLParameters.Add("@TempPfad", TORTERIO.PlugInLib.PlugInManager.AppDataPath)
                frmReport.SQLParameters.Add("@projects", m_projektIds.TrimEnd(","c))
                frmReport.SelectedReport = "Projektkostenreport"
                frmReport.SelectReportEnabled = False
                frmReport.Show()
                frmReport.RunReport()
            Else
                MsgBox("Bitte wählen Sie ein Projekt aus!", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FReport_Projekt), "Fehler beim Report (Projektkostenreport) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
End Class
