' Shows and edits one project's base data, with its dates, project leader, Bauleiter,
' participants, grouping, remark and status lamps, plus a grid of categories assigned to the
' project. On load, loadDaten copies the first project row into the controls and the category grid
' is built and bound. LoadBerechtigung then enables or locks controls from the security group
' level, the closed flag and ManuelleAnlage. This order matters: the permission checks read the
' Tags, m_abgeschlossen and ManuelleAnlage that loadDaten sets. Any edit enables Save and Close
' through ButtonsEinausschalten, which m_abgeschlossen and m_keineBerechtigung block; Save, Close,
' Abschliessen and Quittierung aufheben all end by reloading from Dblayer.
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Persons
Imports TORTERIO.RKVView.CommonUIControls.Tools

''' <summary>
''' Control for one project, fixed at construction by its project id. The data source, security
''' policy and user PNR it works with are captured once and kept for its lifetime.
''' </summary>
Public Class ucBaubeschreibung
    Dim m_ds As TORTERIODataSource
    Dim m_dt As DataTable
    Dim m_ProjektID As Integer
    Dim m_ProjektNr As String
    Dim m_rkvid As String
    Dim m_pnr As String
    Dim m_FirstVisibleRowIndex As Integer = -1
    Dim m_LastSelected_ID As Integer = -1
    Dim m_SecPolicy As DRARALIOSecurityPolicy
    Dim m_lastKeytime As Date? = Nothing
    Dim m_timer As New Timer
    ''' <summary>
    ''' Mirrors the bauleiter_vollstaendig column after each loadDaten; while True, saving, adding
    ''' and deleting are refused.
    ''' </summary>
    Dim m_abgeschlossen As Boolean = False
    ''' <summary>
    ''' Set by KeineBerechtigung and cleared only by cmdQuittierungAufheben_Click; while True,
    ''' ButtonsEinausschalten does nothing.
    ''' </summary>
    Dim m_keineBerechtigung As Boolean = False
    Dim m_ManuelleAnalge As Boolean = False
    ''' <summary>
    ''' True only when every returned row has systemstatus equal to PMMain.TechnischAbgeschlossen.
    ''' It picks both the status lamp and the direction in which Save switches the status.
    ''' </summary>
    Dim m_Status_bo As Boolean = True

    ''' <summary>
    ''' Stores the project context. It reads the inherited "Projektmanagement" policy and the
    ''' current user's PNR, which the permission checks and change handlers use later.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource, ByVal rkvid As String, ByVal projektid As Integer)
        InitializeComponent()
        m_ds = ds
        m_rkvid = rkvid
        m_ProjektID = projektid
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")
        m_pnr = DRARALIOSecurityProvider.CurrentUser.PNR

    End Sub

    Private Sub ucBaubeschreibung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ResumeLayout sits after the Try block, so layout resumes even when loading fails and the
        ' catch shows a message.
        SuspendLayout()
        Try

            ' The category combo is filled first, independent of the project row.
            LoadComboLang()
            lbUeberschrift.Text = "Basisdaten"
            lbueberschrift2.Text = "Baubeschreibung"
            loadDaten()

            ' Must be off before binding, or LoadDgKategorie would add a column for every
            ' DataTable column beside the ones LoadDgKategorieStruktur defines.
            dgKagegorie.AutoGenerateColumns = False
            LoadDgKategorieStruktur()
            LoadDgKategorie()
            ' Filling the text boxes and date pickers fires their change handlers, which enable
            ' Save and Close; this resets them after loading.
            ButtonsEinausschalten(False)
            ' Runs last because it needs the Tags, m_abgeschlossen and ManuelleAnlage that
            ' loadDaten has just set.
            LoadBerechtigung()


        Catch ex As Exception
            MsgBox("Fehler beim Laden " & ex.Message, MsgBoxStyle.Critical)
        End Try
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Set from the ManuelleAnlage column; True makes the SAP-side fields editable and makes Save
    ''' also write them through UpdateProjektdatenSAP_Projekte.
    ''' </summary>
    Private Property ManuelleAnlage As Boolean
        Get
            Return m_ManuelleAnalge
        End Get
        Set(value As Boolean)
            m_ManuelleAnalge = value
        End Set
    End Property

    Private Sub loadDaten()

        Try
            Dim dt As DataTable

            ' The query can return several rows. Single fields come from the first row, while the
            ' status text and the duration loop walk all of them.
            dt = Dblayer.GetProjektBasisdatenByAutoId(m_ds, m_ProjektID)
            If dt.Rows.Count > 0 Then

                Dim dr As DataRow = dt.Rows(0)


                ' A null value leaves the flag at its previous value: False on first load, else
                ' whatever the last load set.
                If Not IsDBNull(dr("ManuelleAnlage")) Then
                    ManuelleAnlage = dr("ManuelleAnlage")
                End If

                m_ProjektNr = dr("projektnr").ToString
                lbProjektnr.Text = m_ProjektNr
                tbBezeichnung.Text = dr("projektbezeichnung").ToString

                ' Checked records whether a date is present. Save passes both Checked and Value,
                ' so an unchecked picker still carries some Value.
                If Not IsDBNull(dr("projektbeginn")) AndAlso dr("projektbeginn").ToString <> String.Empty Then
                    dtpBeginn.Value = Dblayer.StringToDate(dr("projektbeginn").ToString)
                    dtpBeginn.Checked = True
                Else
                    dtpBeginn.Checked = False
                End If

                If Not IsDBNull(dr("projektende")) AndAlso dr("projektende").ToString <> String.Empty Then
                    dtpEnde.Value = Dblayer.StringToDate(dr("projektende").ToString)
                    dtpEnde.Checked = True
                Else
                    dtpEnde.Checked = False
                End If

                If Not IsDBNull(dr("projektleiter")) Then
                    tbProjektleiter.Text = FMPerson.PNRs2Names(m_ds, dr("projektleiter"), ";")
                End If
                ' Tag keeps the raw semicolon-separated PNR list and Text the resolved names. A
                ' null column gives an empty Tag, because DBNull.ToString returns an empty string.
                tbProjektleiter.Tag = dr("projektleiter").ToString
                Dim bauleiterPnr As String = ""
                If Not IsDBNull(dr("veranw_pnr")) AndAlso dr("veranw_pnr").ToString <> String.Empty Then
                    ' The last character of veranw_pnr is dropped before padding. An empty value
                    ' names no Bauleiter and is left out like a null one.
                    bauleiterPnr = dr("veranw_pnr").ToString.Substring(0, dr("veranw_pnr").ToString.Length - 1)
                End If
                ' Left-pads to 7 digits. For example, "123456" loses its last character to become
                ' "12345", gets "00" in front, and ends as "0012345;". A missing value gives
                ' "0000000;". A trimmed value longer than 7 makes the count negative, which throws
                ' into the catch below and stops the load.
                Dim nullstring = New String("0"c, (7 - bauleiterPnr.Length))
                tbBauleiter.Text = FMPerson.PNRs2Names(m_ds, nullstring & bauleiterPnr & ";", ";")


                ' The trailing semicolon is trimmed again when LoadBerechtigung compares the
                ' Bauleiter with the user's PNR.
                tbBauleiter.Tag = nullstring & bauleiterPnr & ";"

                If dr("fmsbearbeiter").ToString <> String.Empty Then
                    lbFmsBearbeiter.Text = FMPerson.PNRs2Names(m_ds, dr("fmsbearbeiter"), ";")

                    ' When this branch runs, Tag holds the raw list; LoadBerechtigung searches it
                    ' for the user's PNR to grant FMS rights.
                    lbFmsBearbeiter.Tag = dr("fmsbearbeiter")
                Else
                    lbFmsBearbeiter.Text = ""
                    lbFmsBearbeiter.Tag = ""
                End If

                ' Unlike fmsbearbeiter, an empty value has no else branch, so Text and Tag keep
                ' what they held before a reload.
                If dr("beteiligte").ToString <> String.Empty Then
                    tbBeteiligte.Text = FMPerson.PNRs2Names(m_ds, dr("beteiligte"), ";")
                    tbBeteiligte.Tag = dr("beteiligte")
                End If

                tbGruppierung.Text = dr("gruppierung").ToString


                Dim status As String = ""

                m_Status_bo = True
                ' Each row's status is added with " ,". TrimEnd removes only the last comma, so
                ' rows X and Y give "X ,Y ".
                For Each tempDR As DataRow In dt.Rows
                    status &= tempDR("systemstatus").ToString & " ,"

                    ' OrElse tests for null before comparing, so the comparison never sees DBNull;
                    ' a null status counts as not closed.
                    If IsDBNull(tempDR("systemstatus")) OrElse tempDR("systemstatus") <> PMMain.TechnischAbgeschlossen Then
                        m_Status_bo = False
                    End If

                Next
                lbStatus.Text = status.TrimEnd(","c)
                ' Green means every row is closed; the button text then offers the opposite
                ' status, which Save applies once cmdStatus has set its Tag.
                If m_Status_bo Then

                    pStatus.BackColor = Color.Green
                    cmdStatus.Text = "Status auf FREI ändern"

                Else

                    pStatus.BackColor = Color.Red
                    cmdStatus.Text = "Status auf TABG ändern"

                End If


                tbBemerkung.Text = dr("bemerkung").ToString

                ' The completeness flags are shown green only for a non-null True; null and False
                ' both show red.
                If Not IsDBNull(dr("Plandaten_vollstaendig")) AndAlso dr("Plandaten_vollstaendig") Then
                    pPlan.BackColor = Color.Green
                Else
                    pPlan.BackColor = Color.Red
                End If
                If Not IsDBNull(dr("bezugsgroessen_vollstaendig")) AndAlso dr("bezugsgroessen_vollstaendig") Then
                    pBezug.BackColor = Color.Green
                Else
                    pBezug.BackColor = Color.Red
                End If

                If Not IsDBNull(dr("Plandaten_bestand")) AndAlso dr("Plandaten_bestand").ToString <> String.Empty Then
                    pPlanBestand.BackColor = Color.Green
                Else
                    pPlanBestand.BackColor = Color.Red
                End If

                If Not IsDBNull(dr("projektbeginn_sap")) Then
                    ' The SAP value is read as an eight-character string, with year in characters
                    ' 0-3, month in 4-5 and day in 6-7, and rearranged to day.month.year. A
                    ' shorter value throws in Substring.
                    dtpProjektbeginn.Text = dr("projektbeginn_sap").ToString.Substring(6, 2) & "." & dr("projektbeginn_sap").ToString.Substring(4, 2) & "." & dr("projektbeginn_sap").ToString.Substring(0, 4)


                End If

                ' Cleared first, so it stays empty when no row qualifies.
                lbDauer.Text = ""
                For Each dRow As DataRow In dt.Rows
                    ' Only rows whose status, after LTrim, is exactly "TABG" give a duration. When
                    ' several qualify, the last one wins.
                    If LTrim(dRow("systemStatus").ToString) = "TABG" Then
                        If Not IsDBNull(dRow("projektbeginn_sap")) Then
                            ' The substrings go into Date's Integer parameters through implicit
                            ' conversion.
                            Dim start As New Date(dRow("projektbeginn_sap").ToString.Substring(0, 4), dRow("projektbeginn_sap").ToString.Substring(4, 2), dRow("projektbeginn_sap").ToString.Substring(6, 2))
                            ' An end of "00000000" is treated as no end date, so neither the end
                            ' picker nor the duration is set.
                            If dRow("projektEnde_sap") <> "00000000" Then
                                dtpProjektende.Text = dRow("projektEnde_sap").ToString.Substring(6, 2) & "." & dRow("projektEnde_sap").ToString.Substring(4, 2) & "." & dRow("projektEnde_sap").ToString.Substring(0, 4)
                                Dim ende As New Date(dRow("projektEnde_sap").ToString.Substring(0, 4), dRow("projektEnde_sap").ToString.Substring(4, 2), dRow("projektEnde_sap").ToString.Substring(6, 2))
                                Dim tagediff As TimeSpan = ende - start
                                ' Days are turned into months at 12/365 per day and shown with one
                                ' decimal in the current culture. For example, 730 days gives 24.0
                                ' and 91 days gives 2.99, shown as 3.0.
                                lbDauer.Text = FormatNumber((tagediff.TotalDays * 12 / 365), 1) & " Monate"
                            End If
                        End If
                    End If

                Next

                ' Closed state. ButtonsEinausschalten(False) must run before m_abgeschlossen
                ' becomes True, because ButtonsEinausschalten ignores calls once it is set.
                If Not IsDBNull(dr("bauleiter_vollstaendig")) AndAlso dr("bauleiter_vollstaendig") Then
                    PBaubeschreibung.BackColor = Color.Green
                    cmdAbschliessen.Enabled = False
                    cmdQuittierungAufheben.Enabled = True
                    ButtonsEinausschalten(False)
                    m_abgeschlossen = True
                    tbBemerkung.ReadOnly = True
                Else
                    PBaubeschreibung.BackColor = Color.Red
                    cmdAbschliessen.Enabled = True
                    cmdQuittierungAufheben.Enabled = False
                    m_abgeschlossen = False
                    tbBemerkung.ReadOnly = False
                End If
            Else
                ' With no row, the controls and flags keep their previous values.
                MsgBox("Keine Daten vorhanden.")
            End If
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the category combo with a placeholder row of autoid -1 at index 0.
    ''' cmbLangtext_SelectedIndexChanged and cmdAddKat_Click treat -1 as no choice. It is rerun
    ''' after each add or delete, and any error is swallowed.
    ''' </summary>
    Private Sub LoadComboLang()
        Try
            Dim dt As DataTable

            dt = Dblayer.GetKategorien(m_ds, m_ProjektID)
            ' DisplayMember and ValueMember are set before DataSource so the first binding already
            ' uses them.
            cmbLangtext.DisplayMember = "langtext"
            cmbLangtext.ValueMember = "autoid"
            Dim dRow As DataRow = dt.NewRow
            dRow("autoid") = "-1"
            dRow("langtext") = "--- Bitte wählen --- "
            dt.Rows.InsertAt(dRow, 0)

            cmbLangtext.DataSource = dt


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts by hiding the date pickers and the participant picker, then grants rights per group
    ''' level. The closed flag can override the grant afterwards. A level other than the five tested
    ''' keeps only the hidden state set here.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try

            dtpBeginn.Visible = False
            dtpEnde.Visible = False
            IpaBeteiligte.Visible = False

            If m_SecPolicy.GroupLevel = 100 Then
                ' Admin
                If m_SecPolicy.AllowWrite Then
                    ' Only this branch makes the button for reopening a closed record visible.
                    cmdQuittierungAufheben.Visible = True
                    dtpBeginn.Visible = True
                    dtpEnde.Visible = True
                    IpaBeteiligte.Visible = True

                Else
                    KeineBerechtigung()

                End If
            ElseIf m_SecPolicy.GroupLevel = 500 Then
                ' Kontrolle
                If Not m_SecPolicy.AllowWrite Then
                    KeineBerechtigung()
                End If


            ElseIf m_SecPolicy.GroupLevel = 600 Then
                'FMS
                If m_SecPolicy.AllowWrite Then
                    ' Contains is a substring test on the semicolon-separated Tag. If loadDaten
                    ' stopped before setting the Tag, this throws and the empty catch skips the
                    ' closed and manual checks below.
                    If lbFmsBearbeiter.Tag.ToString.Contains(m_pnr) Then
                        cmdAddKat.Enabled = m_SecPolicy.AllowWrite
                        dgKagegorie.Columns("colDelete").Visible = m_SecPolicy.AllowWrite

                    Else
                        KeineBerechtigung()
                    End If

                Else
                    KeineBerechtigung()
                End If
            ElseIf m_SecPolicy.GroupLevel = 700 Then
                'Bauleiter
                If m_SecPolicy.AllowWrite Then

                    ' Trim removes only leading and trailing semicolons, so a side matches when
                    ' its Tag holds exactly this one PNR, such as "0012345" from the padded
                    ' Bauleiter Tag.
                    If m_pnr = tbBauleiter.Tag.ToString.Trim(";"c) OrElse m_pnr = tbProjektleiter.Tag.ToString.Trim(";"c) Then
                        cmdAbschliessen.Enabled = m_SecPolicy.AllowWrite
                        cmdAddKat.Enabled = m_SecPolicy.AllowWrite
                        dgKagegorie.Columns("colDelete").Visible = m_SecPolicy.AllowWrite
                        dtpBeginn.Visible = True
                        dtpEnde.Visible = True
                        IpaBeteiligte.Visible = True
                    Else
                        KeineBerechtigung()
                    End If


                Else
                    KeineBerechtigung()
                End If
            ElseIf m_SecPolicy.GroupLevel = 900 Then
                'Bearbeiter
                If m_SecPolicy.AllowWrite Then
                    cmdAbschliessen.Enabled = m_SecPolicy.AllowWrite
                    cmdAddKat.Enabled = m_SecPolicy.AllowWrite
                    dgKagegorie.Columns("colDelete").Visible = m_SecPolicy.AllowWrite
                    IpaBeteiligte.Visible = True
                    dtpBeginn.Visible = True
                    dtpEnde.Visible = True
                Else
                    KeineBerechtigung()

                End If
            End If

            ' A closed record locks the controls whatever the group level granted above.
            If m_abgeschlossen Then
                KeineBerechtigung()
            End If

            ' Runs after any KeineBerechtigung call and governs fields that KeineBerechtigung
            ' leaves alone, so the SAP-side fields follow only the manual flag.
            If ManuelleAnlage = True Then

                tbBezeichnung.ReadOnly = False
                dtpProjektbeginn.Enabled = True
                dtpProjektende.Enabled = True
                tbBauleiter.ReadOnly = False
                imgBauleiter.Visible = True
                tbGruppierung.ReadOnly = False
                cmdStatus.Visible = True


            Else
                tbBezeichnung.ReadOnly = True
                dtpProjektbeginn.Enabled = False
                dtpProjektende.Enabled = False
                tbBauleiter.ReadOnly = True
                imgBauleiter.Visible = False
                tbGruppierung.ReadOnly = True
                cmdStatus.Visible = False

            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgKagegorie_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgKagegorie.CellValueChanged
        ' These are enabled directly, without the checks in ButtonsEinausschalten.
        cmdClose.Enabled = True
        cmdSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Discards edits: it drops a pending status switch, reloads from the database, and then
    ''' disables the buttons that the reload's change events turned on.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        cmdStatus.Tag = Nothing
        loadDaten()
        ButtonsEinausschalten(False)

    End Sub

    ''' <summary>
    ''' Writes in two base-data calls, then the SAP-side data for manual projects, then reloads. A
    ''' failed validation or a closed record writes nothing.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            If Not m_abgeschlossen Then
                If Eingabeueberpruefung() Then

                    ' The first overload gets the project number, both dates as strings and the
                    ' project leader Tag. The second gets the remark, selected content,
                    ' participants, description and both picker states.
                    Dblayer.UpdateProjektBasisdaten(m_ds, lbProjektnr.Text, Dblayer.DateToString(dtpBeginn.Value), Dblayer.DateToString(dtpEnde.Value), m_ProjektID, tbProjektleiter.Tag)
                    Dblayer.UpdateProjektBasisdaten(m_ds, m_ProjektID, tbBemerkung.Text, cmbInhalte.SelectedValue, tbBeteiligte.Tag, tbBezeichnung.Text, dtpBeginn.Checked, dtpEnde.Checked, dtpBeginn.Value, dtpEnde.Value)


                    If m_ManuelleAnalge Then
                        Dblayer.UpdateProjektdatenSAP_Projekte(m_ds, tbBezeichnung.Text, tbBauleiter.Tag, tbGruppierung.Text, dtpProjektbeginn.Checked, dtpProjektbeginn.Value, dtpProjektende.Checked, dtpProjektende.Value, lbProjektnr.Text, ManuelleAnlage)

                        ' A non-Nothing Tag marks a switch requested by cmdStatus_Click. The
                        ' direction comes from m_Status_bo, so a fully closed project goes to
                        ' "FREI" and any other goes to PMMain.TechnischAbgeschlossen.
                        If cmdStatus.Tag IsNot Nothing Then
                            If m_Status_bo Then
                                Dblayer.UpdateProjektStatus(m_ds, m_ProjektNr, "FREI")
                            Else
                                Dblayer.UpdateProjektStatus(m_ds, m_ProjektNr, PMMain.TechnischAbgeschlossen)
                            End If
                            cmdStatus.Tag = Nothing
                        End If
                    End If
                    loadDaten()
                    ButtonsEinausschalten(False)
                End If
            Else
                MsgBox("Daten bereits abgeschlossen.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucBaubeschreibung), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Set through the type name, so it is shared state. It is False while unsaved edits are
    ''' pending and True once Save is disabled again.
    ''' </summary>
    Private Sub cmdSave_EnabledChanged(sender As Object, e As EventArgs) Handles cmdSave.EnabledChanged
        If cmdSave.Enabled Then
            ucStammdaten.DarfgewechseltWerden = False
        Else
            ucStammdaten.DarfgewechseltWerden = True
        End If

    End Sub

    Private Sub cmdAbschliessen_Click(sender As Object, e As EventArgs) Handles cmdAbschliessen.Click
        Try
            ' Closing needs all edits saved. After the reload sets m_abgeschlossen,
            ' KeineBerechtigung locks the remaining controls and sets m_keineBerechtigung.
            If Not cmdSave.Enabled Then
                Dblayer.UpdateProjektBauleiterAbschliessen(m_ds, m_ProjektID)
                loadDaten()
                KeineBerechtigung()
            Else
                MsgBox("Daten wurden noch nicht gespeichert ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucBaubeschreibung), "Fehler beim Abschließen " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the closed column and reloads, which clears m_abgeschlossen. It then turns on again
    ''' what KeineBerechtigung turned off, without rechecking the group level. The grid stays
    ''' read-only, and errors are swallowed.
    ''' </summary>
    Private Sub cmdQuittierungAufheben_Click(sender As Object, e As EventArgs) Handles cmdQuittierungAufheben.Click
        Try
            Dblayer.SetQuittierungAufheben(m_ds, m_ProjektID, "bauleiter_vollstaendig")
            loadDaten()
            cmdAbschliessen.Enabled = True
            cmdAddKat.Enabled = True

            tbBemerkung.ReadOnly = False
            tbProjektleiter.Enabled = True
            dtpBeginn.Enabled = True
            dtpEnde.Enabled = True
            cmbLangtext.Enabled = True
            cmbInhalte.Enabled = True

            cmdAddKat.Enabled = True

            tbProjektleiter.ReadOnly = False
            imgProjektleiter.Enabled = True
            m_keineBerechtigung = False
            dgKagegorie.Columns("colDelete").Visible = True
            dgKagegorie.ReadOnly = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The Tag only marks that a switch is pending; Save checks it for Nothing and takes the
    ''' direction from m_Status_bo.
    ''' </summary>
    Private Sub cmdStatus_Click(sender As Object, e As EventArgs) Handles cmdStatus.Click
        Try
            If m_Status_bo Then
                cmdStatus.Tag = "Frei"
            Else
                cmdStatus.Tag = PMMain.TechnischAbgeschlossen
            End If

            If m_SecPolicy.AllowWrite Then
                ButtonsEinausschalten(True)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucBaubeschreibung), "Fehler beim Ändern des Status " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmbLangtext_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLangtext.SelectedIndexChanged
        Dim dt As DataTable = Nothing

        Try
            ' The placeholder -1 clears the content combo by binding Nothing; any other value
            ' loads the lookup entries for that category.
            If cmbLangtext.SelectedValue <> "-1" Then
                dt = Dblayer.GetLookupeintraege(m_ds, "Kategorie", cmbLangtext.SelectedValue)
                cmbInhalte.DisplayMember = "lookupeintrag"
                cmbInhalte.ValueMember = "autoid"
                cmbInhalte.DataSource = dt
            Else
                cmbInhalte.DataSource = dt
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbInhalte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInhalte.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shared by six text boxes. It fires both for user edits and when loadDaten fills the fields,
    ''' which is why callers disable the buttons after loading.
    ''' </summary>
    Private Sub tb_TextChanged(sender As Object, e As EventArgs) Handles tbBauleiter.TextChanged, tbBemerkung.TextChanged, tbProjektleiter.TextChanged, tbBeteiligte.TextChanged, tbBezeichnung.TextChanged, tbGruppierung.TextChanged
        If m_SecPolicy.AllowWrite Then
            ButtonsEinausschalten(True)
        End If

    End Sub

    Private Sub dtpBeginn_ValueChanged(sender As Object, e As EventArgs) Handles dtpBeginn.ValueChanged
        If m_SecPolicy.AllowWrite Then
            ButtonsEinausschalten(True)
        End If
    End Sub

    Private Sub dtpEnde_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnde.ValueChanged
        If m_SecPolicy.AllowWrite Then
            ButtonsEinausschalten(True)
        End If
    End Sub

    Private Sub dtp_ValueChanged(sender As Object, e As EventArgs) Handles dtpProjektbeginn.ValueChanged, dtpProjektende.ValueChanged
        If m_SecPolicy.AllowWrite Then
            ButtonsEinausschalten(True)
        End If

    End Sub

    ''' <summary>
    ''' Does nothing once the record is closed or locked, so Save and Close then keep the state that
    ''' loadDaten or KeineBerechtigung left.
    ''' </summary>
    Private Sub ButtonsEinausschalten(ByVal status As Boolean)

        If Not m_abgeschlossen AndAlso Not m_keineBerechtigung Then
            cmdSave.Enabled = status
            cmdClose.Enabled = status
        End If
    End Sub

    Private Sub imgProjektleiter_Click(sender As Object, e As EventArgs) Handles imgProjektleiter.Click

        Try
            ' The selector opens with the current PNR Tag. On OK, Tag and Text are replaced, and
            ' the text change enables Save.
            Dim ffSelect As New PersonSelector(tbProjektleiter.Tag, TORTERIO.BLL.Persons.PersonSelector.Berechtigung.Berechtigung_Projekt, m_ds,
                                               TORTERIO.BLL.Persons.PersonSelector.FormContent.DienstOhneIntern,
                                               TORTERIO.BLL.Persons.PersonSelector.FormInitialState.Ohne,
                                               TORTERIO.BLL.Persons.PersonSelector.ExternalActions.EXTERNAL_ACTION_OK,
                                               Nothing)

            If ffSelect.ShowSelector(Nothing) = DialogResult.OK Then
                tbProjektleiter.Tag = ffSelect.PNRs
                tbProjektleiter.Text = ffSelect.Names
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Auswählen der Person(Projektleiter) " & ex.Message, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Sets the flag first, then disables editing, adding and deleting; cmdAddKat is disabled
    ''' twice.
    ''' </summary>
    Private Sub KeineBerechtigung()
        Try

            m_keineBerechtigung = True
            cmdAbschliessen.Enabled = False
            cmdSave.Enabled = False
            cmdClose.Enabled = False
            cmdAddKat.Enabled = False

            tbBemerkung.ReadOnly = True
            tbProjektleiter.Enabled = False
            dtpBeginn.Enabled = False
            dtpEnde.Enabled = False
            cmbLangtext.Enabled = False
            cmbInhalte.Enabled = False

            cmdAddKat.Enabled = False

            tbProjektleiter.ReadOnly = True
            imgProjektleiter.Enabled = False
            dgKagegorie.Columns("colDelete").Visible = False
            dgKagegorie.ReadOnly = True
        Catch ex As Exception

        End Try

    End Sub

    Private Sub IpaBeteiligte_Click(sender As Object, e As EventArgs) Handles IpaBeteiligte.Click
        Try
            ' Same flow as the project leader picker, but with the Berechtigung_Beteiligte
            ' selection rights.
            Dim ffSelect As New PersonSelector(tbBeteiligte.Tag, TORTERIO.BLL.Persons.PersonSelector.Berechtigung.Berechtigung_Beteiligte, m_ds,
                               TORTERIO.BLL.Persons.PersonSelector.FormContent.DienstOhneIntern,
                               TORTERIO.BLL.Persons.PersonSelector.FormInitialState.Ohne,
                               TORTERIO.BLL.Persons.PersonSelector.ExternalActions.EXTERNAL_ACTION_OK,
                               Nothing)
            If ffSelect.ShowSelector(Nothing) = DialogResult.OK Then
                tbBeteiligte.Tag = ffSelect.PNRs
                tbBeteiligte.Text = ffSelect.Names


            End If
        Catch ex As Exception
            MsgBox("Fehler beim Auswählen der Person(Projektbeteiligte) " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub imgBauleiter_Click(sender As Object, e As EventArgs) Handles imgBauleiter.Click
        Try
            ' The selector's PNRs replace the padded Tag built by loadDaten; Save sends this Tag
            ' to UpdateProjektdatenSAP_Projekte.
            Dim ffSelect As New PersonSelector(tbBauleiter.Tag, TORTERIO.BLL.Persons.PersonSelector.Berechtigung.Berechtigung_Projekt, m_ds,
                               TORTERIO.BLL.Persons.PersonSelector.FormContent.DienstOhneIntern,
                               TORTERIO.BLL.Persons.PersonSelector.FormInitialState.Ohne,
                               TORTERIO.BLL.Persons.PersonSelector.ExternalActions.EXTERNAL_ACTION_OK,
                               Nothing)
            If ffSelect.ShowSelector(Nothing) = DialogResult.OK Then
                tbBauleiter.Tag = ffSelect.PNRs
                tbBauleiter.Text = ffSelect.Names
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Auswählen der Person(Bauleiter) " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Defines the grid columns once before binding. The rest of the class looks up "colDelete",
    ''' and the delete handler reads the row key from "colAutoId".
    ''' </summary>
    Private Sub LoadDgKategorieStruktur()
        Try
            DataGridViewServiceProvider.Register(dgKagegorie)


            PMMain.AddTextboxColumnToDG(dgKagegorie, "colKategorie", "Kategorie", "kategoriename", 100, 200, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgKagegorie, "colLookupname", "Name", "lookupname", 100, 200, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft)

            PMMain.dgAddDeleteColumn(dgKagegorie)
            PMMain.AddTextboxColumnToDG(dgKagegorie, "colAutoId", "autoid", "autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgKagegorie, "colLookupId", "LookupId", "LookupId", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgKagegorie, "colProjektId", "projektid", "ProjektID", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)


        Catch ex As Exception
            MsgBox("Fehler beim Laden der Struktur. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the project's categories and passes the same table to
    ''' DataGridViewServiceProvider.Fill. Errors leave the grid as it was.
    ''' </summary>
    Private Sub LoadDgKategorie()
        Dim dt As DataTable
        Try

            dt = Dblayer.GetProjektBasisdatenKategorie(m_ds, m_ProjektID)
            dgKagegorie.DataSource = dt
            DataGridViewServiceProvider.Fill(dgKagegorie, dt)


        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgKagegorie_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgKagegorie.CellClick
        Try
            ' Deleting follows the same closed and no-permission gate as the buttons.
            If Not m_keineBerechtigung AndAlso Not m_abgeschlossen Then

                If dgKagegorie.Columns(e.ColumnIndex).Name = "colDelete" Then

                    If MsgBox("Wollen Sie den Eintrag wirklich entfernen? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                        ' CLng turns the key into a number before it goes into the statement; a
                        ' non-numeric value throws. Clicks on header cells give index -1 and throw
                        ' too, and the empty catch absorbs both.
                        Dim sql As String = "delete from t_baup_kategorieprojekt where autoid=" & CLng(dgKagegorie.Rows(e.RowIndex).Cells("colAutoId").Value)
                        m_ds.ExcecuteNonQuery(sql)
                        ' The grid and the category combo are both reloaded, so they match the new
                        ' assignments.
                        LoadDgKategorie()
                        LoadComboLang()
                    End If


                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgKagegorie_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgKagegorie.CellFormatting
        Try

            If dgKagegorie.Columns(e.ColumnIndex).Name = "colDelete" Then
                ' Without write rights the delete icon is replaced by a blank image, so the column
                ' shows nothing clickable.
                If Not m_SecPolicy.AllowWrite Then
                    e.Value = My.Resources.blank
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdAddKat_Click(sender As Object, e As EventArgs) Handles cmdAddKat.Click
        Try
            If (Not m_abgeschlossen) Then
                ' Inserts only when a content entry is chosen and the category is not the -1
                ' placeholder; the reloads below run in every case.
                If Not cmbInhalte.SelectedValue Is Nothing AndAlso cmbLangtext.SelectedValue <> -1 Then
                    Dblayer.InsertProjektBasisdatenKategorie(m_ds, cmbInhalte.SelectedValue, m_ProjektID, cmbLangtext.SelectedValue)
                End If
                LoadDgKategorie()
                LoadComboLang()
            Else
                MsgBox("Eingabe bereits abgeschlossen.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucBaubeschreibung), "Fehler beim Hinzufügen der Kategorie " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only that the description is filled, marking or clearing the ErrorProvider on that
    ''' box. An exception while checking returns False, so nothing is saved.
    ''' </summary>
    Private Function Eingabeueberpruefung() As Boolean
        Try
            ' Used as a flag despite its name: it starts True and turns False on the first failed
            ' check.
            Dim count As Boolean = True 'je fehler ein false
            If tbBezeichnung.Text = String.Empty Then
                ErrorProvider1.SetError(tbBezeichnung, "Bezeichnung muss ausgefüllt werden")


                count = False
            Else
                ErrorProvider1.SetError(tbBezeichnung, "")
            End If


            Return count
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucBaubeschreibung), "Fehler beim Überprüfen der Daten " & ex.Message, ex)
        End Try
        Return False
    End Function

End Class
