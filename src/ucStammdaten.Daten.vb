' Loads the grid of the master-data user control, choosing the data source and the button, column
' and label states from the current mode in m_Mode. Each mode branch fills a local DataTable,
' either from Dblayer queries or from the shared node table m_dtNode, and may also set state
' fields such as m_abgeschlossen, the cost totals or m_jahr that other parts of the control read.
' The Referatsleitung mode is handled after the main chain. At the end, whatever table was
' produced is stored in m_dt, bound to dgStamm and counted in lbFilter; any exception is reported
' in a message box instead.
Imports TORTERIO.Model
Imports TORTERIO.RKVView.CommonUIControls
Imports TORTERIO.Resources
Imports TORTERIO.RKVView
Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

#Region "Functions"

    ''' <summary>
    ''' Laden der Daten in das DataGrid
    ''' </summary>
    ''' <param name="Filter"></param>
    ''' <remarks></remarks>
    Private Sub Loaddaten(ByVal Filter As String)
        ' Every load first collapses row 5 of the layout to zero height and disables the inventory
        ' acknowledgement button; only the Plandaten branch can enable that button again.
        Try
            TableLayoutPanel1.RowStyles(5).SizeType = SizeType.Absolute
            TableLayoutPanel1.RowStyles(5).Height = 0
            cmdAbschliessenBestand.Enabled = False
            ' For modes with no branch, such as KnotenuebersichtNodeLevel3, this empty table is
            ' what gets bound, so the grid is cleared and shows "Anzahl: 0".
            Dim dt As New DataTable
            If m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                dt = Dblayer.GetIndex(m_datasource)
            ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                dt = Dblayer.GetIndexGrunddaten(m_datasource)
            ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then
                dt = Dblayer.GetKategorien(m_datasource, 0)
            ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                dt = Dblayer.GetBezugsgroessen(m_datasource, m_projektID)
                ' Rows with LookupID "111" get the computed gross area and rows with "110" the
                ' computed net area as their autowert. All other reference quantities keep the
                ' value read from the database.
                For Each dr As DataRow In dt.Rows
                    If dr("LookupID") = "111" Then
                        dr("autowert") = PMMain.GetBruttoFlaeche(m_datasource, m_rkvID)
                    ElseIf dr("LookupID") = "110" Then
                        dr("autowert") = PMMain.GetNettoFlaeche(m_datasource, m_rkvID, False)
                    End If
                    If dr("LookupID") = "111" Then
                        dr("autowert") = PMMain.GetBruttoFlaeche(m_datasource, m_rkvID)
                    ElseIf dr("LookupID") = "110" Then
                        dr("autowert") = PMMain.GetNettoFlaeche(m_datasource, m_rkvID, False)
                    End If
                Next
                Dim dt2 As DataTable = Dblayer.GetProjektBasisdatenByAutoId(m_datasource, m_projektID)
                ' The state of the reference quantities comes from bezugsgroessen_vollstaendig. If
                ' it is null, False or 0, the data is still open: it can be closed and the input
                ' column stays editable. If it is True, the data is acknowledged: only undoing is
                ' offered, m_abgeschlossen is set and the input column is locked.
                If (dt2.Rows.Count > 0) Then
                    tbTextbox1.Text = Dblayer.GetProjektSchaetzkostenByProjektnr(m_datasource, m_ProjektNr)
                    If (IsDBNull(dt2.Rows(0)("bezugsgroessen_vollstaendig")) OrElse dt2.Rows(0)("bezugsgroessen_vollstaendig") = False OrElse dt2.Rows(0)("bezugsgroessen_vollstaendig") = 0) Then
                        cmdAbschliessen.Enabled = True
                        cmdQuittierungAufheben.Enabled = False
                        dgStamm.Columns("colEingabewert").ReadOnly = False
                    ElseIf (dt2.Rows(0)("bezugsgroessen_vollstaendig") = True) Then
                        cmdAbschliessen.Enabled = False
                        cmdQuittierungAufheben.Enabled = True
                        m_abgeschlossen = True
                        dgStamm.Columns("colEingabewert").ReadOnly = True
                    End If
                End If
            ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                Dim kostenSummeLig = 0.0
                ' The cost filter defaults to "beide" and is narrowed only when the combo box
                ' holds exactly "LH" or "UH".
                Dim LhuhString = "beide"
                If cbKostenLhUh.SelectedItem = "LH" Then
                    LhuhString = "LH"
                ElseIf cbKostenLhUh.SelectedItem = "UH" Then
                    LhuhString = "UH"
                End If
                Dim drProjekt = Dblayer.GetProjektNr(m_datasource, m_projektID)
                ' z counts rows so that the first row sets the year slider minimum and the last
                ' row sets its maximum. Every year is also added to m_jahr once.
                Dim z = 1
                Dim dtJahr As DataTable = Dblayer.GetMinMaxJahrFromSAP(m_datasource, drProjekt("projektnr"))
                For Each dr2 As DataRow In dtJahr.Rows
                    If z = 1 Then
                        tbJahr.Minimum = dr2("jahr")
                    End If
                    If z = dtJahr.Rows.Count Then
                        tbJahr.Maximum = dr2("jahr")
                    End If
                    z += 1
                    If Not m_jahr.Contains(dr2("jahr")) Then
                        m_jahr.Add(dr2("jahr"))
                    End If
                Next
                ' If the slider's current year is not among the collected years, it jumps to the
                ' last entry of m_jahr.
                If Not m_jahr.Contains(tbJahr.Value.ToString()) Then
                    tbJahr.Value = m_jahr(m_jahr.Count - 1)
                End If

                ' m_technischAbgeschlossen is only ever cleared here. Any status row that differs
                ' from PMMain.TechnischAbgeschlossen sets it to False; otherwise it keeps its
                ' earlier value.
                Dim drTechAbg = Dblayer.GetSystemstatus(m_datasource, drProjekt("projektnr"))
                For Each dr As DataRow In drTechAbg.Rows
                    If (dr("systemstatus") <> PMMain.TechnischAbgeschlossen) Then
                        m_technischAbgeschlossen = False
                    End If
                Next

                dt = Dblayer.GetKostenuebersicht(m_datasource, drProjekt("projektnr"), LhuhString, tbJahr.Value.ToString(), chkKosten.Checked)
                ' dtOriginal is a separate copy. The loops below read and relabel it, while the
                ' lookups at i and i + 1 read the fetched table dt.
                Dim dtOriginal As DataTable = dt.Copy()
                'zulässigkeitsbereich bestimmen 
                Dim pStr = "select manuelleanlage from t_baup_projektdaten where projektnr='" & drProjekt("projektnr").ToString.Replace("'", "''") & "'"
                Dim dtPr = m_datasource.RunQuery(pStr)
                ' The grid is editable only when the project's manuelleAnlage flag is set. A
                ' missing row or a null value leaves it read-only.
                If dtPr.Rows.Count > 0 AndAlso Not IsDBNull(dtPr.Rows(0).Item("manuelleAnlage")) Then
                    m_isManuelleEingabe = dtPr.Rows(0).Item("manuelleAnlage")
                    dgStamm.ReadOnly = Not m_isManuelleEingabe
                Else
                    dgStamm.ReadOnly = True
                End If


                ' All nine totals are reset before the loops, so values from an earlier load
                ' cannot carry over.
                m_SchaetzkLH = 0
                m_SchaetzkUH = 0
                m_SchaetzkGes = 0

                m_SachkLH = 0
                m_SachkUH = 0
                m_SachkGes = 0

                m_gesLH = 0
                m_gesUH = 0
                m_gesGes = 0
                For Each dr As DataRow In dtOriginal.Rows


                    ' A row is top level when its PSP identification contains exactly one dot. For
                    ' example, "A.1" splits into two parts, and 2 − 1 = 1.
                    If ((dr("PSP_Element_Identifikation").Split(".").Length - 1) = 1) Then 'oberste Ebene

                        If (dr("unterscheidung") = "LH" OrElse dr("unterscheidung") = "AlleLH") Then
                            ' These are plain assignments, not sums, so the last top-level LH or
                            ' UH row in the table decides the values.
                            m_SchaetzkLH = dr("schaetzkosten")
                            m_SachkLH = dr("abg_sachkosten")
                            m_gesLH = dr("abg_gesamt")
                        ElseIf (dr("unterscheidung") = "UH" OrElse dr("unterscheidung") = "AlleUH") Then
                            m_SchaetzkUH = dr("schaetzkosten")
                            m_SachkUH = dr("abg_sachkosten")
                            m_gesUH = dr("abg_gesamt")

                        ElseIf (dr("unterscheidung") = "Ges") Then
                            'nix ?
                        ElseIf (dr("unterscheidung") = "AlleGes") Then
                            'nix ?
                        End If

                    End If
                    ' kostenSummeLig adds up abg_gesamt over the LH and UH rows at every level,
                    ' skipping null values.
                    If (Not IsDBNull(dr("abg_gesamt"))) Then
                        If (dr("unterscheidung") = "LH" OrElse dr("unterscheidung") = "UH") Then
                            kostenSummeLig += dr("abg_gesamt")
                        End If
                    End If

                Next

                For Each dr As DataRow In dtOriginal.Rows
                    ' The Ges totals, unlike LH and UH, are summed over every Ges or AlleGes row
                    ' whose PSP identification is exactly two characters long.
                    If (dr("unterscheidung") = "Ges" OrElse dr("unterscheidung") = "AlleGes") Then
                        If dr("PSP_Element_Identifikation").ToString().Length = 2 Then
                            m_SchaetzkGes += dr("schaetzkosten")
                            m_SachkGes += dr("abg_sachkosten")
                            m_gesGes += dr("abg_gesamt")
                        End If
                    End If
                Next

                ' dtSorted has the same columns as the data but no rows. Rows are imported into it
                ' in display order, so that each budget-relevant summary row is directly followed
                ' by its project row.
                Dim dtSorted = dtOriginal.Clone()
                Dim i = 0
                Dim hasAddedSumme = False
                For Each dr As DataRow In dtOriginal.Rows
                    hasAddedSumme = False
                    If (Not chkKosten.Checked) Then ' Budgetparameter
                        ' Row 0 is relabelled as the LIG summary, and its budget is taken from the
                        ' estimated costs of the row that follows it.
                        If (i = 0) Then 'LIG-Projekte
                            dr("anzeige_tiefe") = "LIG-Projekte     bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                        End If
                        ' At index 1, the row of the fetched table is labelled "PRO " + project
                        ' definition + name, marked UH and imported.
                        If (i = 1) Then 'UH
                            Dim nrow = dt.Rows(i)
                            nrow("unterscheidung") = "UH"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                        End If
                        ' Example: if a row labelled "GBM-Projekte" has a following row with
                        ' schaetzkosten 500, the summary row gets budget 500 and is imported. The
                        ' following row is then imported as "PRO <definition> <name>" with
                        ' unterscheidung LH.
                        If (dr("anzeige_tiefe") = "GBM-Projekte") Then 'LH
                            dr("anzeige_tiefe") = "GBM-Projekte     bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                            dtSorted.ImportRow(dr)
                            Dim nrow = dt.Rows(i + 1)
                            nrow("unterscheidung") = "LH"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                            hasAddedSumme = True
                        End If
                        If (dr("anzeige_tiefe") = "Summe LIG und GBM-Projekte") Then 'Ges
                            dr("anzeige_tiefe") = "Summe LIG und GBM-Projekte   bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                            dtSorted.ImportRow(dr)
                            Dim nrow = dt.Rows(i + 1)
                            nrow("unterscheidung") = "Ges"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                            hasAddedSumme = True
                        End If
                        ' Rows that did not produce a summary-and-project pair are copied
                        ' unchanged in their original order.
                        If (hasAddedSumme = False) Then
                            dtSorted.ImportRow(dr)

                        End If
                    Else
                        If (i = 0) Then 'LIG-Projekte Gesamt
                            dr("anzeige_tiefe") = "LIG-Projekte Gesamt     bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                        End If

                        If (i = 1) Then 'UH
                            Dim nrow = dt.Rows(i)
                            nrow("unterscheidung") = "AlleUH"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                        End If

                        If (dr("anzeige_tiefe") = "GBM-Projekte Gesamt") Then 'LH
                            dr("anzeige_tiefe") = "GBM-Projekte Gesamt      bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                            dtSorted.ImportRow(dr)
                            Dim nrow = dt.Rows(i + 1)
                            nrow("unterscheidung") = "AlleLH"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                            hasAddedSumme = True
                        End If
                        If (dr("anzeige_tiefe") = "Summe LIG und GBM-Projekte Gesamt") Then 'Ges
                            dr("anzeige_tiefe") = "Summe LIG und GBM-Projekte Gesamt      bud.wirksame Summe"
                            dr("budget") = dt.Rows(i + 1)("schaetzkosten")
                            dtSorted.ImportRow(dr)
                            Dim nrow = dt.Rows(i + 1)
                            nrow("unterscheidung") = "AlleGes"
                            nrow("anzeige_tiefe") = "PRO " & nrow("projektdefinition") & " " & nrow("projektbezeichnung")
                            dtSorted.ImportRow(nrow)
                            hasAddedSumme = True
                        End If
                        If (hasAddedSumme = False) Then
                            dtSorted.ImportRow(dr)

                        End If
                    End If
                    i += 1
                Next
                ' From here on, the reordered table replaces the fetched one as the result that
                ' gets bound.
                dt = dtSorted

                tbTextbox1.Text = Dblayer.GetProjektSchaetzkostenByProjektnr(m_datasource, m_ProjektNr)
                ' In the cost overview, both the save and the close buttons are disabled.
                cmdSave.Enabled = False
                cmdClose.Enabled = False

                ' The actual costs for the selected year and cost type are shown with two decimal
                ' places.
                tbTextbox2.Text = FormatNumber(Dblayer.GetProjektTatsaechlichekostenByProjektnr(m_datasource, m_ProjektNr, tbJahr.Value, chkKosten.Checked), 2)

            ElseIf m_Mode = PMMain.ModeEnum.Dokumente Then
                Dim Projektnummer = Dblayer.GetProjektNrGesamteNr(m_datasource, m_projektID)
                ' If no project is found, 0 is used as the project number. The document key joins
                ' the RKV id, "-000-" and the project number; for example, 12 and 345 give
                ' "12-000-345".
                Dim projektnrWert As Object = 0
                If Not Projektnummer Is Nothing Then
                    projektnrWert = Projektnummer("Projektnr")
                End If
                dt = Dblayer.GetDokumente(m_datasource, m_CATID, m_rkvID & "-000-" & projektnrWert, 901)
            ElseIf m_Mode = PMMain.ModeEnum.Projektdaten Then
                ' Only the first row for each project number is kept. For the sequence A, B, A,
                ' the third row is dropped. Removal changes m_dtNode itself, not a copy.
                Dim doBeRemoved As New ArrayList
                Dim projektInLis As New List(Of String)
                For Each dr As DataRow In m_dtNode.Rows
                    If projektInLis.Contains(dr("projektnr")) Then
                        doBeRemoved.Add(dr)
                    Else
                        projektInLis.Add(dr("projektnr"))
                    End If
                Next
                ' Rows are collected first and removed afterwards, because removing rows while
                ' iterating them with For Each throws an exception.
                For Each drr As DataRow In doBeRemoved
                    m_dtNode.Rows.Remove(drr)
                Next
                dt = m_dtNode
            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                dt = Dblayer.GetPlandaten(m_datasource, m_projektID)
                Dim CafmBetreuer = Dblayer.GetCAFMBetreuerByRKV_ID(m_datasource, m_rkvID, m_pnr_Planbestand)

                ' The CAFM contact returned for this RKV id and m_pnr_Planbestand is written into
                ' the handover text.
                lbTextAbstimmung.Text = "Sämtliche Plandaten wurden seitens der Bauleitung an die Stabstelle Facility-Management-System (" & CafmBetreuer & ") übergeben. "

                Dim dynDT As DataTable = Dblayer.GetProjektBasisdatenByAutoId(m_datasource, m_projektID)

                ' The plan-data state comes from plandaten_vollstaendig. Null or False means the
                ' data can still be closed; True means only undoing is offered and m_abgeschlossen
                ' is set.
                If dynDT.Rows.Count > 0 Then
                    If (IsDBNull(dynDT.Rows(0)("plandaten_vollstaendig"))) Then
                        cmdAbschliessen.Enabled = True
                        cmdQuittierungAufheben.Enabled = False
                    ElseIf dynDT.Rows(0)("plandaten_vollstaendig") = False Then
                        cmdAbschliessen.Enabled = True
                        cmdQuittierungAufheben.Enabled = False
                    ElseIf (dynDT.Rows(0)("plandaten_vollstaendig") = True) Then
                        cmdAbschliessen.Enabled = False
                        cmdQuittierungAufheben.Enabled = True
                        m_abgeschlossen = True
                    End If
                Else
                    MsgBox("Keine Daten vorhanden.", MsgBoxStyle.Exclamation)
                End If
                Dim NamePLBestand As String = ""
                ' The inventory-plan buttons can only be enabled for the GRACO and DATEN_ADMIN
                ' groups, and only when project data exists. In every other case the close button
                ' stays disabled.
                If (dynDT.Rows.Count > 0 And (m_SecPolicy.GroupLevel = RKVView.RKVSecPolicy.GroupEnum.GRACO OrElse m_SecPolicy.GroupLevel = RKVView.RKVSecPolicy.GroupEnum.DATEN_ADMIN)) Then
                    ' If an inventory plan number is stored, the contact is looked up by that
                    ' number and only undoing is offered. Otherwise the general CAFM contact is
                    ' shown and closing is offered.
                    If Not IsDBNull(dynDT.Rows(0).Item("plandaten_bestand")) AndAlso dynDT.Rows(0).Item("plandaten_bestand") <> String.Empty Then
                        NamePLBestand = TORTERIO.BLL.FMObjektLayer.GetCAFMObjektbetreuerByPNR(m_datasource, dynDT.Rows(0).Item("plandaten_bestand"))
                        cmdAbschliessenBestand.Enabled = False
                        cmdAufhebenBestand.Enabled = True
                    Else
                        NamePLBestand = CafmBetreuer
                        cmdAufhebenBestand.Enabled = False
                        cmdAbschliessenBestand.Enabled = True

                    End If
                    lbTextAbstimmungBestand.Text = "Die Bestandspläne im landesinternen Facility-Management-System wurden (" & NamePLBestand & ") aktualisiert."
                Else
                    cmdAbschliessenBestand.Enabled = False
                End If
            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel0 Then

                ' Node levels 0 to 2 use the same first-row-per-project filtering on m_dtNode as
                ' Projektdaten.
                Dim doBeRemoved As New ArrayList
                Dim projektInLis As New List(Of String)
                For Each dr As DataRow In m_dtNode.Rows
                    If projektInLis.Contains(dr("projektnr")) Then
                        doBeRemoved.Add(dr)
                    Else
                        projektInLis.Add(dr("projektnr"))
                    End If
                Next
                For Each drr As DataRow In doBeRemoved
                    m_dtNode.Rows.Remove(drr)
                Next
                dt = m_dtNode
            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel1 Then
                Dim doBeRemoved As New ArrayList
                Dim projektInLis As New List(Of String)
                For Each dr As DataRow In m_dtNode.Rows
                    If projektInLis.Contains(dr("projektnr")) Then
                        doBeRemoved.Add(dr)
                    Else
                        projektInLis.Add(dr("projektnr"))
                    End If
                Next
                For Each drr As DataRow In doBeRemoved
                    m_dtNode.Rows.Remove(drr)
                Next
                dt = m_dtNode
            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel2 Then
                Dim doBeRemoved As New ArrayList
                Dim projektInLis As New List(Of String)
                For Each dr As DataRow In m_dtNode.Rows
                    If projektInLis.Contains(dr("projektnr")) Then
                        doBeRemoved.Add(dr)
                    Else
                        projektInLis.Add(dr("projektnr"))
                    End If
                Next
                For Each drr As DataRow In doBeRemoved
                    m_dtNode.Rows.Remove(drr)
                Next
                dt = m_dtNode
            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel3 Then

            End If
            ' This check stands outside the mode chain. It loads the assignments for the value
            ' selected in cbKostenLhUh and shows the add and delete buttons with fixed widths.
            If (m_Mode = PMMain.ModeEnum.Referatsleitung) Then
                dt = Dblayer.GetReferatsleiterZuweisung(m_datasource, cbKostenLhUh.SelectedValue)
                cmdAddReferatsleiter.Visible = True
                cmdAddReferatsleiter.Width = 150
                cmdDelReferatsleiter.Visible = True
                cmdDelReferatsleiter.Width = 180
            End If
            ' Only a non-null table replaces m_dt, is bound to dgStamm and is counted in the
            ' filter label.
            If Not dt Is Nothing Then
                m_dt = dt
                Tools.DataGridViewServiceProvider.Fill(dgStamm, m_dt)
                lbFilter.Text = "Anzahl: " & dt.Rows.Count
            End If
        Catch ex As Exception
            ' If an exception occurs, the grid is not rebound and the previous m_dt remains; the
            ' message shows the exception text.
            MsgBox("Fehler beim Befüllen der Daten. " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

End Class
