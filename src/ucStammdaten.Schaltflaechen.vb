' Code-behind for the buttons of the ucStammdaten user control. Each handler branches on m_Mode
' and sends the user's input or the edited rows of m_dt to Dblayer, then calls Loaddaten("") to
' redraw the grid. LoadBerechtigung sets which buttons are visible, enabled or read-only from the
' security policy's GroupLevel and AllowWrite. The m_abgeschlossen flag is shared by the handlers:
' cmdAdd and cmdSave refuse changes while it is set, cmdAbschliessen sets it, and
' cmdQuittierungAufheben clears it. Saving and discarding both disable cmdSave, which in turn sets
' DarfgewechseltWerden.
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.Wpf
Imports TORTERIO.BLL.Persons

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every reload in this class goes through Loaddaten with an empty string.
    ''' </summary>
    Private Sub DatenNeuLaden()
        Loaddaten("")
    End Sub

    ''' <summary>
    ''' Reads three person-number columns of the current project and then sets control states per
    ''' GroupLevel band. Any exception, including an empty or unreadable project row, is swallowed,
    ''' and the controls keep whatever state was set before the failure.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            Dim veranwPNR As String = ""
            Dim projektLeiter As String = ""
            Dim projektVeranwortung As String = ""
            ' With no matching row, all three strings stay empty. The GroupLevel 600 branch then
            ' checks Contains against an empty veranwPNR.
            Dim dt As DataTable = Dblayer.GetProjektBasisdatenByAutoId(m_datasource, m_projektID)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                If Not IsDBNull(dr.Item("fmsbearbeiter")) Then
                    If dr.Item("fmsbearbeiter").ToString <> String.Empty Then
                        veranwPNR = CType(dr.Item("fmsbearbeiter"), String)
                    End If
                End If
                If Not IsDBNull(dr.Item("veranw_pnr")) Then
                    If dr.Item("veranw_pnr").ToString <> String.Empty Then
                        ' Drops the last character and left-pads with zeros to seven characters,
                        ' so "12345X" becomes "12345" and then "0012345". If more than seven
                        ' characters remain, New String gets a negative count and throws, which
                        ' the outer catch swallows.
                        projektVeranwortung = dr.Item("veranw_pnr").ToString.Substring(0, dr.Item("veranw_pnr").ToString.Length - 1)
                        projektVeranwortung = New String("0"c, 7 - projektVeranwortung.Length) & projektVeranwortung
                    End If
                End If
                If Not IsDBNull(dr.Item("projektleiter")) Then
                    If dr.Item("projektleiter").ToString <> String.Empty Then
                        projektLeiter = CType(dr.Item("projektleiter"), String)
                    End If
                End If
            End If
            ' The three Bestand controls are hidden first, so only the branches that show them
            ' again leave them visible. For GroupLevel values outside the bands below they stay
            ' hidden.
            lbTextAbstimmungBestand.Visible = False
            cmdAufhebenBestand.Visible = False
            cmdAbschliessenBestand.Visible = False
            ' Bands checked in order: 100 or below, exactly 500, exactly 600, and 700/800/900.
            ' Other levels change nothing beyond the hiding above.
            If m_SecPolicy.GroupLevel <= 100 Then
                'Administrator darf überall schreiben, also ist alles erlaubt
                If m_SecPolicy.AllowWrite Then
                    ' Only Plandaten mode shows the Bestand controls at this level, and it enables
                    ' cmdAbschliessen and cmdAdd only while the data are not yet closed.
                    If m_Mode = PMMain.ModeEnum.Plandaten Then
                        cmdQuittierungAufheben.Visible = True
                        lbTextAbstimmungBestand.Visible = True
                        cmdAufhebenBestand.Visible = True
                        cmdAbschliessenBestand.Visible = True

                        If Not m_abgeschlossen Then
                            cmdAbschliessen.Enabled = True
                            cmdAdd.Enabled = True
                        End If
                    ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen AndAlso m_projektID <> 0 Then
                        cmdQuittierungAufheben.Visible = True
                        cmdAbschliessen.Text = "Bezugsgrößen abschließen"
                    ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten OrElse m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                        llDokumente.Visible = True
                    End If
                Else
                    KeineBerechtigung()
                End If
            ElseIf m_SecPolicy.GroupLevel = 500 Then
                If m_Mode = PMMain.ModeEnum.Kostenuebersicht AndAlso Not m_technischAbgeschlossen Then
                    KeineBerechtigung()
                End If
                If Not m_SecPolicy.AllowWrite Then
                    KeineBerechtigung()
                End If
            ElseIf m_SecPolicy.GroupLevel = 600 Then
                If m_SecPolicy.AllowWrite Then
                    ' Write rights apply only when the current m_pnr occurs as a substring of the
                    ' fmsbearbeiter value. Otherwise KeineBerechtigung runs.
                    If veranwPNR.Contains(m_pnr) Then
                        If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                            ' These assignments can only keep or narrow the current state: a
                            ' button that is already disabled is never enabled here.
                            If cmdAbschliessen.Enabled = True Then
                                cmdAbschliessen.Enabled = m_SecPolicy.AllowWrite
                                cmdAbschliessen.Text = "Bezugsgrößen abschließen"
                            End If
                            dgStamm.ReadOnly = Not m_SecPolicy.AllowWrite
                        ElseIf m_Mode = PMMain.ModeEnum.Dokumente Then
                            cmdAdd.Enabled = m_SecPolicy.AllowWrite
                        ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                            If cmdAbschliessen.Enabled = True Then cmdAbschliessen.Enabled = m_SecPolicy.AllowWrite
                            If cmdAdd.Enabled Then cmdAdd.Enabled = m_SecPolicy.AllowWrite
                        End If
                    Else
                        KeineBerechtigung()
                    End If
                    ' Runs for any write-enabled 600 user in Plandaten mode, whether or not the
                    ' fmsbearbeiter check passed. cmdAufhebenBestand stays hidden.
                    If m_Mode = PMMain.ModeEnum.Plandaten Then
                        lbTextAbstimmungBestand.Visible = True
                        cmdAbschliessenBestand.Visible = True
                    End If
                Else
                    KeineBerechtigung()
                End If
            ElseIf m_SecPolicy.GroupLevel = 700 OrElse m_SecPolicy.GroupLevel = 800 OrElse m_SecPolicy.GroupLevel = 900 Then
                If m_SecPolicy.AllowWrite Then
                    If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                        cmdAbschliessen.Enabled = False
                        dgStamm.ReadOnly = True
                        KeineBerechtigung()
                    ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                        KeineBerechtigung()
                        cmdAbschliessen.Enabled = False
                    ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                        If Not m_technischAbgeschlossen Then
                            dgStamm.Visible = False
                            KeineBerechtigung()
                        End If
                    End If
                Else
                    KeineBerechtigung()
                    If m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                        If Not m_technischAbgeschlossen Then
                            dgStamm.Visible = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'kein Eintrag gefunden oder nicht autorisiert
        End Try
    End Sub

    ''' <summary>
    ''' Adds one entry for the current mode. The whole body is skipped once m_abgeschlossen is set,
    ''' and every branch ends with the reload at the bottom.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try

            If Not m_abgeschlossen Then
                If m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                    'Indexverwaltung
                    If Not IsNumeric(tbTextbox1.Text) Then
                        MsgBox("Baukostenindex muss eine Zahl sein.", MsgBoxStyle.Exclamation)
                    Else
                        ' The trailing False separates this insert from the save path, which calls
                        ' InsertIndex with True for edited rows. tbMonat must be numeric or CType
                        ' throws into the catch.
                        Dblayer.InsertIndex(Me.m_datasource, CType(tbJahr.Value.ToString, Integer), CType(tbMonat.Text, Integer), CType(tbTextbox1.Text, Double), False)
                        setzenVonJahrMonat() 'zum korrekten Setzen des nächsten Monatswert
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                    '  Indexgrunddaten
                    If tbTextbox3.Text.Length > 0 Then
                        'Es muss geprüft werden, ob für dieses Jahr alle 12 Monate eingegeben wurden!!!
                        If Dblayer.GetIndexGrunddatenAnzahlJahr(Me.m_datasource, tbJahr.Value.ToString) = 12 Then
                            ' Runs only when the year already has exactly 12 monthly values. The
                            ' factor is the yearly average returned by Dblayer, passed to the
                            ' update before the new row is inserted.
                            Dim Faktor As Double = Dblayer.GetIndexGrunddatenDurchschnittByJahr(Me.m_datasource, tbJahr.Value.ToString)

                            Dblayer.UpdateIndexGrunddatenFaktor(Me.m_datasource, Faktor)
                            Dblayer.InsertIndexGrunddatenFaktor(Me.m_datasource, CType(tbJahr.Value.ToString, Integer), tbTextbox3.Text)
                            Loaddaten("")
                        Else
                            MsgBox("Es sind noch keine 12 Monatswerte eingegeben.", MsgBoxStyle.Exclamation)
                        End If
                    Else
                        MsgBox("Das Eingabefeld muß korrekt ausgefüllt werden. ", MsgBoxStyle.Exclamation)
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then
                    '  Kategorien
                    If tbTextbox1.Text.Length > 0 AndAlso tbTextbox2.Text.Length > 0 AndAlso tbTextBox4.Text.Length > 0 Then
                        ' The tbJahr control holds a priority here, not a year. If that priority
                        ' already has rows, the next free one is used; otherwise the typed value
                        ' is used. Afterwards tbJahr is preset with the next free priority for the
                        ' following entry.
                        If Dblayer.GetPrioritaet(m_datasource, CInt(tbJahr.Value.ToString), "T_Baup_Kategorien").Rows.Count > 0 Then
                            Dim alteprio As Integer = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_Kategorien")
                            Dblayer.InsertKategorie(Me.m_datasource, alteprio, tbTextbox1.Text, tbTextbox2.Text, tbTextBox4.Text)
                        Else
                            Dblayer.InsertKategorie(Me.m_datasource, CType(tbJahr.Value.ToString, Integer), tbTextbox1.Text, tbTextbox2.Text, tbTextBox4.Text)
                        End If
                        tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_KATEGORIEN")
                    Else
                        MsgBox("Felder müssen korrekt ausgefüllt werden. ", MsgBoxStyle.Exclamation)
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.NichtZugewieseneProjekte Then
                    'Bei NichtZugewieseneProjekte besteht kein Recht add zu klicken
                ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                    'Bezugsgroessen einfügen
                    If tbTextbox1.Text.Length > 0 Then
                        ' Same priority rule as for Kategorien, applied to the lookup table. The
                        ' new entry is tied to m_projektID, which is 0 when no project is
                        ' selected.
                        If Dblayer.GetPrioritaet(m_datasource, CInt(tbJahr.Value.ToString), "t_baup_lookup").Rows.Count > 0 Then
                            Dim alteprio As Integer = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_Lookup")
                            Dblayer.InsertBezugsgroesse(m_datasource, tbTextbox1.Text, m_projektID, 0, alteprio)
                        Else
                            Dblayer.InsertBezugsgroesse(m_datasource, tbTextbox1.Text, m_projektID, 0, CInt(tbJahr.Value.ToString))
                        End If
                        tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_LOOKUP")
                    Else
                        MsgBox("Eingabefeld muss ausgefüllt werden.", MsgBoxStyle.Critical)
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.Dokumente Then
                    'Dokumente (Dokument hinzufügen)
                    Dim sb As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Projektmanagement", m_rkvID)
                    Dim AnlageSecurityPolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")

                    Dim dr1 As DataRow = Dblayer.GetProjektNrGesamteNr(m_datasource, m_projektID)
                    ' The document key joins m_rkvID, "-000-" and the project number; for example,
                    ' rkvID 5 and projektnr 17 give "5-000-17". The fixed category argument 901 is
                    ' passed as given.
                    Dim newFDoc As New TORTERIO.BLL.DRARALIO.FDoc(Me.m_datasource, Me.m_PluginManager, Me.m_CATID, 901, m_rkvID & "-000-" & dr1("projektnr"), sb.AllowWrite Or AnlageSecurityPolicy.AllowWrite)
                    ' Each document-server setting comes from PropertyService and falls back to
                    ' the second argument when the key is not configured.
                    newFDoc.DocServerPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente")
                    newFDoc.DocServerVerifyPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify")
                    newFDoc.DocServerTimeOut = TORTERIO.PropertyService.Get(Of Integer)("RKVView.Documents.Timeout", 120)
                    newFDoc.DocServerUse = TORTERIO.PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", True)

                    newFDoc.ShowDialog()
                    ' ShowDialog is modal, so the dialog is disposed only after the user closes
                    ' it.
                    newFDoc.Dispose()
                ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                    'Plandaten einfügen
                    Dblayer.InsertPlandaten(m_datasource, dtpKosten.Text, m_projektID, tbTextbox1.Text, tbTextbox2.Text)
                ElseIf m_Mode = PMMain.ModeEnum.Referatsleitung Then
                    ' The numeric argument 10 differs from the 1 used in
                    ' cmdAddReferatsleiter_Click.
                    Dim frmDlg As New PersonSelector(String.Empty, 10, m_datasource, PersonSelector.FormContent.Ma, PersonSelector.FormInitialState.IshWunschliste, PersonSelector.ExternalActions.Default, Nothing)
                    If frmDlg.ShowSelector(Nothing) = System.Windows.Forms.DialogResult.OK Then
                        If frmDlg.PNRs <> String.Empty Then
                            ' PNRs is semicolon-separated with a trailing separator, so "111;222;"
                            ' becomes {"111","222"}. Each person is assigned to the entry selected
                            ' in cbKostenLhUh.
                            Dim pnrs() As String = frmDlg.PNRs.TrimEnd(";"c).Split(";"c)
                            For i = 0 To pnrs.Count - 1
                                Dblayer.InsertReferatsleitungZuw(Me.m_datasource, CStr(cbKostenLhUh.SelectedValue), pnrs(i))
                            Next
                        End If
                    End If
                End If
                ' Reloads after every mode, including after a failed validation message or a
                ' cancelled dialog.
                Loaddaten("")
            Else
                MsgBox("Keine Änderungen mehr möglich --> Eingabe Abgeschlossen. ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen. " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Writes back only rows in the Modified state. Added or deleted rows in m_dt are not sent by
    ''' this loop.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If Not m_abgeschlossen Then
                For Each dr As DataRow In m_dt.Rows
                    Select Case dr.RowState
                        Case DataRowState.Modified
                            If m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                                ' Indexverwaltung
                                Dblayer.InsertIndex(m_datasource, CType(dr.Item("jahr"), Integer), CType(dr.Item("monat"), Integer), CType(dr.Item("baukostenindex"), Double), True)
                            ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                                '  Indexgrunddaten
                                Dblayer.InsertIndexGrunddaten(m_datasource, CType(dr.Item("bezeichnung"), String), CType(dr.Item("jahr"), Integer), CType(dr.Item("faktor"), Double), True)
                            ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then
                                '  Kategorien
                                Dblayer.UpdateKategorie(m_datasource, CType(dr.Item("prioritaet"), Integer), CType(dr.Item("kurztext"), String), CType(dr.Item("langtext"), String), CType(dr.Item("beschreibung"), String), CType(dr.Item("autoid"), Integer))
                            ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                                'Bezugsgroessen updaten 
                                If m_projektID = 0 Then
                                    ' With no project selected, the global lookup text is saved.
                                    ' With a project, the per-project value is saved, and a DBNull
                                    ' value is stored as an empty string.
                                    Dblayer.UpdateBezugsgroesse(m_datasource, CType(dr.Item("lookupeintrag"), String), CType(dr.Item("autoid"), Integer), m_projektID, CType(dr.Item("prioritaet"), Integer))
                                ElseIf Not IsDBNull(dr.Item("wert")) Then
                                    Dblayer.UpdateBezugsgroesse(m_datasource, CType(dr.Item("wert"), String), CType(dr.Item("autoid"), Integer), m_projektID, CInt(dr.Item("prioritaet")))
                                Else
                                    Dblayer.UpdateBezugsgroesse(m_datasource, "", CType(dr.Item("autoid"), Integer), m_projektID, CInt(dr.Item("prioritaet")))
                                End If
                            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                                'Plandaten updaten
                                Dblayer.UpdatePlandaten(m_datasource, CType(dr.Item("datum"), String), CType(dr.Item("bezeichnung"), String), CType(dr.Item("bemerkung"), String), CType(dr.Item("autoid"), Integer))
                            ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                                'Schätzkosten updaten
                                Dim bAktuell As Boolean = False
                                ' Only non-null amount columns become update parameters. If all
                                ' are null, bAktuell stays False and no UPDATE is issued for the
                                ' row. The row is matched by its PSP element and the year in
                                ' tbJahr.
                                Dim ins As New InsertUpateManager(m_datasource, "T_BAUP_SAP_PROJEKTE")
                                If Not IsDBNull(dr.Item("budget")) Then ins.AddDataParameter("budget", dr.Item("budget")) : bAktuell = True
                                If Not IsDBNull(dr.Item("schaetzkosten")) Then ins.AddDataParameter("schaetzkosten", dr.Item("schaetzkosten")) : bAktuell = True
                                If Not IsDBNull(dr.Item("auftragsstand")) Then ins.AddDataParameter("auftragsstand", dr.Item("auftragsstand")) : bAktuell = True
                                If Not IsDBNull(dr.Item("obligo")) Then ins.AddDataParameter("obligo", dr.Item("obligo")) : bAktuell = True
                                If Not IsDBNull(dr.Item("zu_vergeben")) Then ins.AddDataParameter("zu_vergeben", dr.Item("zu_vergeben")) : bAktuell = True
                                If Not IsDBNull(dr.Item("abg_sachkosten")) Then ins.AddDataParameter("abg_sachkosten", dr.Item("abg_sachkosten")) : bAktuell = True
                                If Not IsDBNull(dr.Item("abg_gesamt")) Then ins.AddDataParameter("abg_gesamt", dr.Item("abg_gesamt")) : bAktuell = True

                                If bAktuell Then
                                    ins.AddWhereParameter("PSP_Element_Identifikation", dr.Item("PSP_Element_Identifikation").ToString)
                                    ins.AddWhereParameter("Jahr", tbJahr.Value.ToString)
                                    ins.PerformUpdate()
                                End If
                            End If
                    End Select
                Next
                If m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                    ' The estimated total in tbTextbox1 lives outside m_dt, so it is saved
                    ' separately. Non-numeric text makes CDbl throw after the row updates above
                    ' are already written, and AcceptChanges is then not reached.
                    Dblayer.InsUpdSchaetzkosten(m_datasource, CDbl(tbTextbox1.Text), m_ProjektNr)
                End If
                ' Marks all rows as unchanged so that a second save does not resend them.
                ' Disabling cmdSave also fires cmdSave_EnabledChanged.
                m_dt.AcceptChanges()
                cmdSave.Enabled = False
                cmdClose.Enabled = False
                Loaddaten("") 'Daten neu laden 
            Else
                MsgBox("Keine Änderungen mehr möglich --> Eingabe Abgeschlossen. ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Updaten der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Discards all pending grid edits. The Kostenuebersicht total is reread from the database
    ''' because RejectChanges does not cover the text box.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        m_dt.RejectChanges()
        If m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
            Me.tbTextbox1.Text = Dblayer.GetProjektSchaetzkostenByProjektnr(Me.m_datasource, Me.m_ProjektNr)
        End If
        cmdSave.Enabled = False
        cmdClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps DarfgewechseltWerden as the inverse of cmdSave.Enabled, so it is False exactly while
    ''' unsaved changes are signalled.
    ''' </summary>
    Private Sub cmdSave_EnabledChanged(sender As Object, e As System.EventArgs) Handles cmdSave.EnabledChanged
        If cmdSave.Enabled Then
            DarfgewechseltWerden = False
        Else
            DarfgewechseltWerden = True
        End If
    End Sub

    ''' <summary>
    ''' Closing is allowed only while cmdSave is disabled, that is, with no pending edits.
    ''' </summary>
    Private Sub cmdAbschliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbschliessen.Click
        Try
            If cmdSave.Enabled = False Then
                ' A refused write has shown its message; the data stay open.
                If m_Mode = PMMain.ModeEnum.Plandaten Then
                    ' Dblayer reports success as a Boolean. On False the handler leaves before
                    ' m_abgeschlossen is set.
                    If Not Dblayer.UpdateProjektplandatenAbschliessen(Me.m_datasource, Me.m_projektID) Then Exit Sub
                    cmdAbschliessen.Enabled = False
                    cmdQuittierungAufheben.Enabled = True
                ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                    If Not Dblayer.UpdateBezugsgroessenAbschliessen(Me.m_datasource, Me.m_projektID) Then Exit Sub
                    cmdAbschliessen.Enabled = False
                    cmdQuittierungAufheben.Enabled = True
                    dgStamm.Columns("colEingabewert").ReadOnly = True 'hier nur lesbar
                End If
                ' Reached for any mode. In modes other than Plandaten and Bezugsgroessen no
                ' database call happens, yet m_abgeschlossen is still set.
                cmdAbschliessen.Enabled = False
                m_abgeschlossen = True
                Loaddaten("") 'Daten neu laden 
            Else
                MsgBox("Daten wurden noch nicht gespeichert. ", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Fehler in der Funktion Abschließen " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the named completion column for the project and re-enables cmdAbschliessen.
    ''' m_abgeschlossen is reset for every mode, even if neither branch ran.
    ''' </summary>
    Private Sub cmdQuittierungAufheben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuittierungAufheben.Click
        Try
            If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                Dblayer.SetQuittierungAufheben(Me.m_datasource, Me.m_projektID, "bezugsgroessen_vollstaendig")
                cmdAbschliessen.Enabled = True
                cmdQuittierungAufheben.Enabled = False
                ' Reverses the read-only setting that cmdAbschliessen_Click put on the input
                ' column.
                dgStamm.Columns("colEingabewert").ReadOnly = False 'änderungen ermöglichen
            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                Dblayer.SetQuittierungAufheben(Me.m_datasource, Me.m_projektID, "plandaten_vollstaendig")
                cmdAbschliessen.Enabled = True
                cmdQuittierungAufheben.Enabled = False
            End If
            m_abgeschlossen = False
        Catch ex As Exception
            MsgBox("Fehler in der Funktion Quittierung aufheben " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdAddReferatsleiter_Click(sender As Object, e As EventArgs) Handles cmdAddReferatsleiter.Click
        Try
            ' PNRs may end with a single separator, which is trimmed before the insert.
            Dim frmDlg As New PersonSelector(String.Empty, 1, m_datasource, PersonSelector.FormContent.Ma, PersonSelector.FormInitialState.IshWunschliste, PersonSelector.ExternalActions.Default, Nothing)
            If frmDlg.ShowSelector(Nothing) = System.Windows.Forms.DialogResult.OK Then
                If frmDlg.PNRs <> String.Empty Then
                    Dblayer.InsertReferatsleiter(Me.m_datasource, frmDlg.PNRs.TrimEnd(";"c))
                End If
            End If
            ' The combo is reloaded even when the dialog was cancelled.
            LoadComboReferatsleiter()
        Catch ex As Exception
            MsgBox("Fehler beim Anlegen des Referatsleiters. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdDelReferatsleiter_Click(sender As Object, e As EventArgs) Handles cmdDelReferatsleiter.Click
        Try
            If MsgBox("Wollen Sie den Referatsleiter wirklich löschen? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Deletes the entry selected in cbKostenLhUh after confirmation. The combo is
                ' reloaded on both answers.
                Dblayer.DeleteReferatsleiter(m_datasource, cbKostenLhUh.SelectedValue)
            End If
            LoadComboReferatsleiter()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen des Referatsleiters. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdAufhebenBestand_Click(sender As Object, e As EventArgs) Handles cmdAufhebenBestand.Click
        Try
            ' An empty person number resets the stock agreement. The buttons are toggled before
            ' the reload, so a failing reload leaves them toggled.
            Dblayer.UpdatePlandatenBestand(m_datasource, CStr(m_projektID), "")
            cmdAufhebenBestand.Enabled = False
            cmdAbschliessenBestand.Enabled = True
            Loaddaten("")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdAbschliessenBestand_Click(sender As Object, e As EventArgs) Handles cmdAbschliessenBestand.Click
        Try
            ' Records the current m_pnr as the person who closed the stock agreement. Errors are
            ' shown with their bare message and no style.
            Dblayer.UpdatePlandatenBestand(m_datasource, CStr(m_projektID), m_pnr)
            cmdAufhebenBestand.Enabled = True
            cmdAbschliessenBestand.Enabled = False
            Loaddaten("")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
