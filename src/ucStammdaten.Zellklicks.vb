' Handles clicks and value changes in the master-data grid dgStamm, with the reaction chosen by
' the current m_Mode. A click on the project-name column in the node-overview or project-data
' modes replaces the whole control content with a ucBaubeschreibung for that row. It also stores
' the project name and number in shared PMMain fields and raises EvLoadTree. Separately, closed
' data or missing permission (m_abgeschlossen, m_keineBerechtigung) leave only document opening;
' otherwise the delete and edit columns act per mode and then reload the grid through Loaddaten.
' Value changes enable the save and close buttons only in the editable state.
Imports TORTERIO.Controls.DataGridControl
Imports TORTERIO.LogHandler
Imports TORTERIO.UIControls

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl


#Region "Data"

    Friend Sub dgStamm_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStamm.CellContentClick

        Try
            ' AndAlso and And bind tighter than OrElse, so this reads as (node-overview level 0, 1
            ' or 2 and column colProjektname) or (Projektdaten and column colName).
            If (m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel1 OrElse m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel0 OrElse m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel2) AndAlso (dgStamm.Columns(e.ColumnIndex).Name = "colProjektname") OrElse _
               (m_Mode = PMMain.ModeEnum.Projektdaten) And (dgStamm.Columns(e.ColumnIndex).Name = "colName") Then
                ' Baubeschreibung anzeigen
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                    ' Baubeschreibung anzeigen
                    Panel2.Controls.Clear()
                    ' The row's colAutoId and colRKVID, together with m_datasource, select the
                    ' record the description view is built for.
                    Dim AutoID = dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value
                    Dim RKVID As String = dgStamm.Rows(e.RowIndex).Cells("colRKVID").Value
                    ' Project-data grids hold the project name in colname, node-overview grids in
                    ' colProjektname; both read the number from colProjektnr.
                    If m_Mode = PMMain.ModeEnum.Projektdaten Then
                        PMMain.p_Projektname = dgStamm.Rows(e.RowIndex).Cells("colname").Value
                        PMMain.p_Projektnummer = dgStamm.Rows(e.RowIndex).Cells("colProjektnr").Value
                    Else
                        PMMain.p_Projektname = dgStamm.Rows(e.RowIndex).Cells("colProjektname").Value
                        PMMain.p_Projektnummer = dgStamm.Rows(e.RowIndex).Cells("colProjektnr").Value
                    End If
                    Dim ucBaubeschreibung As New ucBaubeschreibung(m_datasource, RKVID, AutoID)
                    ' Clearing Me.Controls removes the grid and every other child, so the
                    ' description view fills the whole user control; EvLoadTree is then raised
                    ' with Nothing as event data.
                    Me.Controls.Clear()
                    Me.Controls.Add(ucBaubeschreibung)
                    ucBaubeschreibung.Dock = DockStyle.Fill
                    RaiseEvent EvLoadTree(Me, Nothing)
                Else
                    ' Reached only when the row or column index is negative; in Projektdaten mode
                    ' a valid row still opens the description view exactly as above.
                    If m_Mode = PMMain.ModeEnum.Projektdaten AndAlso e.RowIndex >= 0 Then
                        Panel2.Controls.Clear()
                        Dim AutoID = dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value
                        Dim RKVID As String = dgStamm.Rows(e.RowIndex).Cells("colRKVID").Value
                        PMMain.p_Projektname = dgStamm.Rows(e.RowIndex).Cells("colName").Value
                        PMMain.p_Projektnummer = dgStamm.Rows(e.RowIndex).Cells("colProjektnr").Value
                        Dim ucBaubeschreibung As New ucBaubeschreibung(m_datasource, RKVID, AutoID)
                        Me.Controls.Clear()
                        Me.Controls.Add(ucBaubeschreibung)
                        ucBaubeschreibung.Dock = DockStyle.Fill
                        RaiseEvent EvLoadTree(Me, Nothing)
                    End If
                End If

            End If

            ' Runs after the block above whether or not it replaced the view. Closed or
            ' unauthorized data are read-only: the only action left is opening a file in Dokumente
            ' mode.
            If m_abgeschlossen = True OrElse m_keineBerechtigung = True Then
                If m_Mode = PMMain.ModeEnum.Dokumente Then
                    ' Dokument öffnen
                    If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                        ' file open
                        Dim row As DataGridViewRow = dgStamm.Rows(e.RowIndex)
                        ' Path, label and extension are joined, e.g. colPath "C:\Docs", colLabel
                        ' "Plan" and colExt "pdf" give "C:\Docs\Plan.pdf".
                        Dim docstr As String = row.Cells("colPath").Value & "\" & row.Cells("colLabel").Value & "." & row.Cells("colExt").Value
                        If System.IO.File.Exists(docstr) = True Then
                            ' Using disposes only the Process object once this block ends; the
                            ' started program keeps running.
                            Using p1 As New Process
                                ' Starting the document path itself lets the shell choose the
                                ' associated program; under Mono the path is instead handed to
                                ' xdg-open with backslashes turned into slashes and wrapped in
                                ' quotes.
                                p1.StartInfo = New System.Diagnostics.ProcessStartInfo(docstr)
                                ' Mono denies starting a file that is not executable: xdg-open starts it there.
                                If Type.GetType("Mono.Runtime") IsNot Nothing Then p1.StartInfo = New ProcessStartInfo("xdg-open", """" & docstr.Replace("\", "/") & """")

                                Try
                                    ' A failed start is reported as a message here instead of
                                    ' reaching the outer handler.
                                    p1.Start()
                                Catch ex As Exception
                                    MsgBox("Dokument ist mit keinem Programm verknüpft!", vbExclamation, "Dokument öffnen...")
                                End Try
                            End Using
                        Else
                            ' The message includes the full composed path so the user can see
                            ' which file was looked for.
                            MsgBox("Dokument wurde nicht gefunden!" & vbCrLf & docstr, vbExclamation, "Dokument öffnen...")
                        End If
                    End If
                End If
            Else
                ' Editable state: the delete and edit columns act on the row, and Dokumente mode
                ' opens documents through DocumentHelper.
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                    Dim iAutoId As Integer = 0
                    ' A DBNull auto id leaves iAutoId at 0, which is then the id passed to the
                    ' deletes below.
                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value) = False Then
                        iAutoId = dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value
                    End If
                    ' Set after a confirmed delete or after the edit dialog, so the grid is
                    ' reloaded once at the end.
                    Dim bRefresh As Boolean = False
                    If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Then
                        ' löschen

                        If MsgBox("Wollen Sie den Eintrag wirklich entfernen? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                            ' Each mode removes its own kind of record; a mode not listed, such as
                            ' NichtZugewieseneProjekte, deletes nothing but still triggers the
                            ' reload.
                            If m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                                Dblayer.DeleteIndex(m_datasource, iAutoId)
                                Call setzenVonJahrMonat()
                            ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                                Dblayer.DeleteIndexGrunddaten(m_datasource, iAutoId)
                                Dblayer.UpdateIndexGrunddatenFaktor(m_datasource, 1)
                            ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then
                                ' Lookup rows pointing at the category through pautoid are deleted
                                ' before the category row itself; the id is concatenated into the
                                ' SQL, e.g. iAutoId 12 gives "delete from t_baup_lookup where
                                ' pautoid=12". tbJahr then shows the next priority for
                                ' T_BAUP_KATEGORIEN.
                                Dim strSql As String = "delete from t_baup_lookup where pautoid=" & iAutoId
                                m_datasource.ExcecuteNonQuery(strSql)
                                Dim strSqlK As String = "delete from t_baup_kategorien where autoid=" & iAutoId
                                m_datasource.ExcecuteNonQuery(strSqlK)

                                ' nummer neu vergeben
                                Me.tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_KATEGORIEN")
                            ElseIf m_Mode = PMMain.ModeEnum.NichtZugewieseneProjekte Then
                                'nichts tun
                            ElseIf m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                                ' auplan, wenn keine projekt_id mitgegeben ist löschen
                                If m_projektID = 0 Then
                                    ' Without a project (m_projektID 0) the lookup entry
                                    ' identified by colLookupId is deleted with True passed, and
                                    ' tbJahr gets the next priority for T_BAUP_LOOKUP.
                                    Dim lookupid As Integer = dgStamm.Rows(e.RowIndex).Cells("colLookupId").Value
                                    Dblayer.DeleteBezugsgroesseWert(m_datasource, lookupid, m_projektID, True)
                                    Me.tbJahr.Text = Dblayer.GetNextPrioritaet(m_datasource, "T_BAUP_LOOKUP")
                                Else
                                    ' With a project, the value is deleted only when the row has a
                                    ' colProjektAutoId; rows with DBNull there are left unchanged.
                                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colProjektAutoId").Value) = False Then
                                        Dim projektautoid As Integer = dgStamm.Rows(e.RowIndex).Cells("colProjektAutoId").Value
                                        Dim lookupautoID As Integer = dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value
                                        Dblayer.DeleteBezugsgroesseWert(m_datasource, lookupautoID, projektautoid, False)
                                        Call Loaddaten("")
                                    End If
                                End If
                            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                                Dblayer.DeletePlandaten(m_datasource, iAutoId)
                                Me.tbTextbox1.Text = ""
                                Me.tbTextbox2.Text = ""
                                Me.tbTextbox3.Text = ""
                            ElseIf m_Mode = PMMain.ModeEnum.Referatsleitung Then
                                Dim autoid As Integer = dgStamm.Rows(e.RowIndex).Cells("colAutoId").Value
                                Dblayer.DeleteReferatsleitungZuw(m_datasource, autoid)
                                Call Loaddaten("")
                            End If
                            bRefresh = True
                        End If
                    ElseIf dgStamm.Columns(e.ColumnIndex).Name = "colEdit" Then
                        ' edit

                        Dim lookupTyp As String = dgStamm.Rows(e.RowIndex).Cells("colLookupTypId").Value
                        ' The row's lookup type, short and long text prefill the FLookup dialog;
                        ' the grid is reloaded after the modal dialog closes, whatever its result.
                        Dim kurztext As String = dgStamm.Rows(e.RowIndex).Cells("colKurztext").Value
                        Dim langtext As String = dgStamm.Rows(e.RowIndex).Cells("colLangtext").Value
                        Dim frm_lookup As New FLookup(m_datasource, iAutoId, lookupTyp, kurztext, langtext)
                        frm_lookup.StartPosition = FormStartPosition.CenterParent
                        frm_lookup.ShowDialog()
                        bRefresh = True
                    ElseIf m_Mode = PMMain.ModeEnum.Dokumente AndAlso dgStamm.Columns(e.ColumnIndex).Name = "colBezeichnung" Then
                        ' In the editable state documents are opened by colDocID through
                        ' DocumentHelper, not from the path columns used in the read-only branch.
                        Dim p As Process = TORTERIO.BLL.Documents.DocumentHelper.OpenDocument(dgStamm.Rows(e.RowIndex).Cells("colDocID").Value, m_datasource)
                        If p IsNot Nothing Then
                            ' p is Nothing when no process was started. The opened program runs on
                            ' by itself; only the process object is freed.
                            p.Dispose()
                        End If
                    End If

                    ' A single reload picks up deletions and edits; columns other than delete and
                    ' edit leave bRefresh False.
                    If bRefresh = True Then
                        Call Loaddaten("")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception in the handler, including those from the database calls, is shown
            ' through LogHandler.ShowError with the message prefixed by "Fehler ".
            TORTERIO.LogHandler.ShowError(GetType(ucStammdaten), "Fehler " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Any cell value change enables save and close, but only while the data are neither closed nor
    ''' lacking permission; exceptions here are silently ignored.
    ''' </summary>
    Private Sub dgStamm_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgStamm.CellValueChanged
        Try
            If m_keineBerechtigung = False AndAlso m_abgeschlossen = False Then
                cmdSave.Enabled = True
                cmdClose.Enabled = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
