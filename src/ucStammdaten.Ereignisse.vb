' Event handlers for the grid dgStamm and the input controls around it. What the grid shows and
' which edits it accepts depend on m_Mode. CellFormatting runs for every cell as it is painted.
' Its rules read the current row and the control's fields (m_Mode, m_SecPolicy, m_abgeschlossen,
' m_projektID, the cost totals) and change only the displayed value and style, not the bound data.
' CellValidating rejects edits per mode before they are committed. The year selector and the
' search box each stop their reload from running twice: tbJahr through its Tag, and the filter
' through m_lastKeytime, which OnTimer polls.
Imports GarlaRen.Dblayer

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

#Region "dgStamm Ereignisse"
    ''' <summary>
    ''' Each branch below checks a column name and replaces e.Value or e.CellStyle for display only.
    ''' Any exception becomes a message box, so a bad cell shows an error instead of breaking
    ''' painting.
    ''' </summary>
    Private Sub dgStamm_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgStamm.CellFormatting
        Try
            ' Shows the average with three decimals.
            If dgStamm.Columns(e.ColumnIndex).Name = "colDurchschnitt" Then
                e.Value = FormatNumber(e.Value, 3)
            End If

            ' Builds the cell text from the lookup table on every format pass, using the row's
            ' lookup type id and autoid. An empty result table leaves the cell empty.
            If dgStamm.Columns(e.ColumnIndex).Name = "colinhalte" Then
                Dim lookupeintraege As String
                Dim lookuptypid As String = dgStamm.Rows(e.RowIndex).Cells("colLookupTypid").Value
                Dim objektid As Integer = dgStamm.Rows(e.RowIndex).Cells("colAutoid").Value
                Dim dt = Dblayer.GetLookupeintraege(m_datasource, lookuptypid, objektid)

                lookupeintraege = ""

                ' Each entry is followed by a comma. The final TrimEnd removes the trailing one,
                ' so entries a and b become "a,b".
                For Each dr As DataRow In dt.Rows
                    lookupeintraege += dr.Item("lookupeintrag").ToString + ","
                Next

                e.Value = lookupeintraege.TrimEnd(",")
            End If

            ' In Bezugsgroessen mode the edit and delete columns are image columns. Replacing the
            ' image with My.Resources.blank hides that action for the row.
            If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Or dgStamm.Columns(e.ColumnIndex).Name = "colEdit" Then
                    ' A project id of 0 means master data. A row whose colAnzahl is above 0 never
                    ' shows edit or delete, whatever the user's rights.
                    If m_projektID = 0 Then 'Stammdaten
                        If dgStamm.Rows(e.RowIndex).Cells("colAnzahl").Value > 0 Then
                            e.Value = My.Resources.blank
                        Else
                            If Not m_SecPolicy.AllowWrite Then e.Value = My.Resources.blank
                        End If
                    Else
                        ' Inside a project, actions are hidden without write permission or once
                        ' the project is marked closed.
                        If (Not m_SecPolicy.AllowWrite) OrElse m_abgeschlossen Then
                            e.Value = My.Resources.blank
                        End If
                        ' Group levels 700 and 900 lose the actions even with write permission,
                        ' because this check runs after the one above.
                        If m_SecPolicy.GroupLevel = 700 OrElse m_SecPolicy.GroupLevel = 900 Then
                            e.Value = My.Resources.blank
                        End If
                    End If
                ElseIf dgStamm.Columns(e.ColumnIndex).Name = "colAutowert" OrElse
                   dgStamm.Columns(e.ColumnIndex).Name = "colEingabewert" Then
                    ' Only non-null numeric values get two decimals. Anything else is shown as it
                    ' is.
                    If Not IsDBNull(e.Value) Then
                        If IsNumeric(e.Value) Then
                            e.Value = FormatNumber(e.Value, 2)
                        End If
                    End If
                End If
            ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                ' Every numeric cell in the cost overview gets two decimals and, apart from the
                ' identification column, right alignment. The percentage columns below then
                ' overwrite their own value.
                If IsNumeric(e.Value) Then e.Value = FormatNumber(e.Value, 2)
                If dgStamm.Columns(e.ColumnIndex).Name <> "colIdentifikation" Then e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                'schätzkosten:

                Dim unterscheidung As String = dgStamm.Rows(e.RowIndex).Cells("colUnterscheidung").Value
                Dim spaltenname As String = dgStamm.Columns(e.ColumnIndex).Name
                ' The row's colUnterscheidung picks which stored totals a percentage is measured
                ' against: UH rows use the m_…UH totals, LH rows use the m_…LH totals, and Ges
                ' rows use the m_…Ges totals. Other values leave the percentage cells as formatted
                ' above.
                If unterscheidung = "UH" OrElse unterscheidung = "AlleUH" Then


                    If spaltenname = "colSchaetzkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSchaetzkosten", e.RowIndex, m_SchaetzkUH)
                    End If

                    If spaltenname = "colSachkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSachkosten", e.RowIndex, m_SachkUH)
                    End If

                    If spaltenname = "colGesamtkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colGesamtkosten", e.RowIndex, m_gesUH)
                    End If
                ElseIf unterscheidung = "LH" OrElse unterscheidung = "AlleLH" Then


                    If spaltenname = "colSchaetzkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSchaetzkosten", e.RowIndex, m_SchaetzkLH)
                    End If

                    If spaltenname = "colSachkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSachkosten", e.RowIndex, m_SachkLH)
                    End If

                    If spaltenname = "colGesamtkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colGesamtkosten", e.RowIndex, m_gesLH)
                    End If
                ElseIf unterscheidung = "Ges" OrElse unterscheidung = "AlleGes" Then


                    If spaltenname = "colSchaetzkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSchaetzkosten", e.RowIndex, m_SchaetzkGes)
                    End If

                    If spaltenname = "colSachkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colSachkosten", e.RowIndex, m_SachkGes)
                    End If

                    If spaltenname = "colGesamtkostenProzent" Then
                        e.Value = CellValueProzent(dgStamm, "colGesamtkosten", e.RowIndex, m_gesGes)
                    End If
                End If

                ' The nesting level defaults to the number of dots in the identification. For
                ' example, "1.2.3" splits into three parts, giving 2.
                Dim split_cnt As Integer = CStr(dgStamm.Rows(e.RowIndex).Cells("colIdentifitkation").Value).Split(".").Length - 1

                ' For Ges and Alle… rows, the length in colLaenge replaces the dot count: 1 gives
                ' 0, 0 or 5 gives 1, 10 gives 2, 17 gives 3. Any other length keeps the dot count.
                If unterscheidung = "Ges" OrElse unterscheidung = "AlleLH" OrElse
                    unterscheidung = "AlleUH" OrElse unterscheidung = "AlleGes" Then
                    Dim laenge As Integer = dgStamm.Rows(e.RowIndex).Cells("colLaenge").Value

                    If laenge = 0 Then
                        split_cnt = 1
                    ElseIf laenge = 1 Then
                        split_cnt = 0
                    ElseIf laenge = 5 Then
                        split_cnt = 1
                    ElseIf laenge = 10 Then
                        split_cnt = 2
                    ElseIf laenge = 17 Then
                        split_cnt = 3
                    End If
                End If

                ' Levels 0 to 3 each get their own background color. Deeper levels keep the
                ' default style.
                If split_cnt = 1 Then
                    e.CellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("#f0f008")

                ElseIf split_cnt = 2 Then
                    e.CellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("#fefeb8")
                ElseIf split_cnt = 3 Then
                    e.CellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("#9accee")
                ElseIf split_cnt = 0 Then
                    e.CellStyle.BackColor = System.Drawing.ColorTranslator.FromHtml("#fbc36e")
                End If

            ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                ' Delete is hidden by default and shown with the i_del image only for group levels
                ' 100 and 500 with write permission on a project that is not closed.
                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Then e.Value = My.Resources.blank
                If m_SecPolicy.GroupLevel = 100 OrElse m_SecPolicy.GroupLevel = 500 Then
                    If m_SecPolicy.AllowWrite AndAlso (Not m_abgeschlossen) Then
                        If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Then e.Value = My.Resources.i_del
                    End If
                End If
            ElseIf m_Mode = PMMain.ModeEnum.Kategorien Then
                ' A category with colAnzahl above 0 never shows delete. Without write permission,
                ' edit and delete are hidden on every row.
                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If dgStamm.Rows(e.RowIndex).Cells("colAnzahl").Value > 0 Then
                        e.Value = My.Resources.blank
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" OrElse
                    dgStamm.Columns(e.ColumnIndex).Name = "colEdit" Then
                    If Not m_SecPolicy.AllowWrite Then e.Value = My.Resources.blank
                End If
            ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" Then
                    ' Only the first row can offer delete, and not when m_dt holds a single row,
                    ' so at least one row always remains.
                    If e.RowIndex > 0 OrElse m_dt.Rows.Count = 1 Then
                        e.Value = My.Resources.blank
                    Else
                        If Not m_SecPolicy.AllowWrite Then e.Value = My.Resources.blank
                    End If
                End If
            ElseIf m_Mode = PMMain.ModeEnum.Indexverwaltung Then
                ' As in IndexGrunddaten, only row 0 may show delete, and only with write
                ' permission.
                If dgStamm.Columns(e.ColumnIndex).Name = "colDelete" AndAlso e.RowIndex > 0 Then
                    e.Value = My.Resources.blank
                ElseIf dgStamm.Columns(e.ColumnIndex).Name = "colDelete" AndAlso
                    Not m_SecPolicy.AllowWrite Then
                    e.Value = My.Resources.blank
                End If
            ElseIf m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel0 OrElse
                m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel1 OrElse
                m_Mode = PMMain.ModeEnum.KnotenuebersichtNodeLevel2 OrElse
                m_Mode = PMMain.ModeEnum.Projektdaten Then
                ' The status columns below show no text, only a color: red when the flag is DBNull
                ' or False, green otherwise.
                If dgStamm.Columns(e.ColumnIndex).Name = "colPlandaten" Then
                    e.Value = ""
                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colPlandaten").Value) OrElse
                    dgStamm.Rows(e.RowIndex).Cells("colPlandaten").Value = False Then
                        e.CellStyle.BackColor = Drawing.Color.Red
                    Else
                        e.CellStyle.BackColor = Drawing.Color.Green
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colBezugsgroessen" Then
                    e.Value = ""
                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colBezugsgroessen").Value) OrElse
                    dgStamm.Rows(e.RowIndex).Cells("colBezugsgroessen").Value = False Then
                        e.CellStyle.BackColor = Drawing.Color.Red
                    Else
                        e.CellStyle.BackColor = Drawing.Color.Green
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colBauleiter" Then
                    e.Value = ""
                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colBauleiter").Value) OrElse
                    dgStamm.Rows(e.RowIndex).Cells("colBauleiter").Value = False Then
                        e.CellStyle.BackColor = Drawing.Color.Red
                    Else
                        e.CellStyle.BackColor = Drawing.Color.Green
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colStatusSortierung" Then
                    e.Value = ""
                    ' A status sort value of 100 is shown red. Every other value is shown green.
                    If dgStamm.Rows(e.RowIndex).Cells("colStatusSortierung").Value = 100 Then
                        e.CellStyle.BackColor = Drawing.Color.Red
                    Else
                        e.CellStyle.BackColor = Drawing.Color.Green
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colPlandatenBestand" Then
                    e.Value = ""
                    ' An empty or DBNull text counts as missing and turns red.
                    If IsDBNull(dgStamm.Rows(e.RowIndex).Cells("colPlandatenBestand").Value) OrElse
                    dgStamm.Rows(e.RowIndex).Cells("colPlandatenBestand").Value = String.Empty Then
                        e.CellStyle.BackColor = Drawing.Color.Red
                    Else
                        e.CellStyle.BackColor = Drawing.Color.Green
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colDatumBeginn" Then
                    ' The value is read as an eight-character string laid out year, month, day.
                    ' Characters 6–7, 4–5 and 0–3 are rearranged into day.month.year.
                    If e.Value IsNot Nothing Then
                        e.Value = e.Value.Substring(6, 2) + "." + e.Value.Substring(4, 2) + "." + e.Value.Substring(0, 4)
                    End If
                End If

                If dgStamm.Columns(e.ColumnIndex).Name = "colDatumEnde" Then
                    If e.Value IsNot Nothing Then
                        ' An all-zero end date, or a row whose status sort value is 100, shows an
                        ' empty end date instead of a formatted one.
                        If e.Value = "00000000" OrElse dgStamm.Rows(e.RowIndex).Cells("colStatusSortierung").Value = 100 Then
                            e.Value = ""
                        Else
                            e.Value = e.Value.Substring(6, 2) + "." + e.Value.Substring(4, 2) + "." + e.Value.Substring(0, 4)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the cell's share of gesamtwert as a whole-number percentage. For example, 250
    ''' against a total of 1000 gives 25. A DBNull or zero cell, or a zero total, returns 0, which
    ''' also prevents a division by zero.
    ''' </summary>
    Private Function CellValueProzent(ByVal dg As DataGridView, ByVal spaltenname As String, _
                                      ByVal rowidx As Integer, ByVal gesamtwert As Double) As Double
        If Not IsDBNull(dg.Rows(rowidx).Cells(spaltenname).Value) AndAlso
            dg.Rows(rowidx).Cells(spaltenname).Value <> 0 AndAlso gesamtwert <> 0 Then

            ' FormatNumber rounds to zero decimals and returns a string, which is converted back
            ' to Double on return.
            Return FormatNumber((dg.Rows(rowidx).Cells(spaltenname).Value / gesamtwert) * 100, 0)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Setting e.Cancel keeps the cell in edit mode until the input passes. Header cells (negative
    ''' indices) are skipped. Exceptions are swallowed, so a failing check lets the edit through.
    ''' </summary>
    Private Sub dgStamm_CellValidating(sender As Object, _
                                       e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgStamm.CellValidating
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
                    If dgStamm.Columns(e.ColumnIndex).Name = "colPrioritaet" _
                    OrElse dgStamm.Columns(e.ColumnIndex).Name = "colEingabewert" Then
                        ' An empty value is allowed, so a numeric field can be cleared. Any other
                        ' non-numeric text is rejected with a message.
                        If Not IsNumeric(e.FormattedValue) AndAlso
                            e.FormattedValue <> String.Empty Then
                            e.Cancel = True
                            MsgBox("Wert muss Numerisch sein", MsgBoxStyle.Information)
                        End If
                    ElseIf dgStamm.Columns(e.ColumnIndex).Name = "colBezeichnung" _
                    AndAlso PMMain.ContainsSonderzeichen(e.FormattedValue, True) Then
                        e.Cancel = True
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.Plandaten Then
                    If (dgStamm.Columns(e.ColumnIndex).Name = "colBezeichnung" OrElse
                        dgStamm.Columns(e.ColumnIndex).Name = "colBemerkung") AndAlso PMMain.ContainsSonderzeichen(e.FormattedValue, True) Then
                        e.Cancel = True
                    End If
                ElseIf m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
                    If dgStamm.Columns(e.ColumnIndex).Name = "colFaktor" Then
                        If Not IsNumeric(e.FormattedValue) AndAlso
                        e.FormattedValue <> String.Empty Then
                            e.Cancel = True
                            MsgBox("Wert muss Numerisch sein", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "tbTextboxEvents"
    ''' <summary>
    ''' Turns every dot into a comma so numbers are typed with a comma as the decimal separator.
    ''' Setting Text raises this event again, but that pass finds no dot and stops. In the cost
    ''' overview, any change enables saving and closing.
    ''' </summary>
    Private Sub tbTextbox1_TextChanged(sender As Object, e As System.EventArgs) Handles tbTextbox1.TextChanged
        If m_Mode = PMMain.ModeEnum.Indexverwaltung OrElse
            m_Mode = PMMain.ModeEnum.IndexGrunddaten Then
            If tbTextbox1.Text.Contains(".") Then
                tbTextbox1.Text = tbTextbox1.Text.Replace(".", ",")
            End If
        ElseIf m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
            cmdSave.Enabled = True
            cmdClose.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same dot-to-comma replacement as tbTextbox1, but only in Bezugsgroessen mode.
    ''' </summary>
    Private Sub tbTextbox2_TextChanged(sender As Object, e As System.EventArgs) Handles tbTextbox2.TextChanged
        If m_Mode = PMMain.ModeEnum.Bezugsgroessen Then
            If tbTextbox2.Text.Contains(".") Then
                tbTextbox2.Text = tbTextbox2.Text.Replace(".", ",")
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' When the costs checkbox is on, year selection is disabled. Either way, the list reloads with
    ''' an empty filter.
    ''' </summary>
    Private Sub chkKosten_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkKosten.CheckedChanged
        If chkKosten.Checked = True Then
            tbJahr.Enabled = False
        Else
            tbJahr.Enabled = True
        End If
        Loaddaten("")
    End Sub

    ''' <summary>
    ''' The Tag is a re-entrancy guard. Setting tbJahr.Value below raises ValueChanged again, and
    ''' that nested call finds Tag set and does nothing. DatenNeuLaden runs once per outer change,
    ''' after Tag is cleared.
    ''' </summary>
    Private Sub tbJahr_ValueChanged(sender As Object, e As System.EventArgs)
        Try
            If tbJahr.Tag Is Nothing Then
                tbJahr.Tag = "xxx"
                ' Stepping applies only in the cost overview when more than one year is available.
                ' Otherwise the value is taken as entered.
                If m_Mode = PMMain.ModeEnum.Kostenuebersicht AndAlso m_jahr.Count > 1 Then
                    If m_jahr.Contains(tbJahr.Value) Then
                        m_jahrAusgewaehlt = tbJahr.Value
                    Else
                        ' A value that is not in m_jahr moves to the next or previous listed year
                        ' relative to the last valid selection. This lets the spinner skip gaps.
                        ' At either end of the list the value stays as entered. If the last
                        ' selection is not in the list, IndexOf gives -1, so an upward step lands
                        ' on the first year.
                        Dim p_index As Integer = m_jahr.IndexOf(m_jahrAusgewaehlt)

                        If tbJahr.Value > m_jahrAusgewaehlt Then
                            If p_index < m_jahr.Count - 1 Then
                                tbJahr.Value = m_jahr(p_index + 1)
                            End If
                        Else
                            If p_index > 0 Then
                                tbJahr.Value = m_jahr(p_index - 1)
                            End If
                        End If
                        m_jahrAusgewaehlt = tbJahr.Value
                    End If
                End If
                ' Tag is cleared before the reload, so the next user change is handled again.
                tbJahr.Tag = Nothing
                DatenNeuLaden()
            End If
        Catch ex As Exception

        End Try
    End Sub
#Region "Eventhandler"
    ''' <summary>
    ''' Each flag shows or hides a label together with its control. Callers pass all six flags at
    ''' once to set up the input area for a mode.
    ''' </summary>
    Private Sub EinAusblendenTextboxen(ByVal numJahr As Boolean, ByVal numMonat As Boolean, _
                                       ByVal textbox1 As Boolean, ByVal textbox2 As Boolean, _
                                       ByVal textbox3 As Boolean, ByVal textbox4 As Boolean)
        Try
            lbNumUpDownJahr.Visible = numJahr
            tbJahr.Visible = numJahr

            lbNumUpDownMonat.Visible = numMonat
            tbMonat.Visible = numMonat

            lbTextbox1.Visible = textbox1
            tbTextbox1.Visible = textbox1

            lbTextbox2.Visible = textbox2
            tbTextbox2.Visible = textbox2

            lbTextbox3.Visible = textbox3
            tbTextbox3.Visible = textbox3

            lbTextbox4.Visible = textbox4
            tbTextBox4.Visible = textbox4
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prefills month and year with the period right after the latest stored one. Month 12 rolls
    ''' over to month 1 of the following year. Any other month just advances by one. A failed lookup
    ''' only shows a message.
    ''' </summary>
    Private Sub setzenVonJahrMonat()
        Try
            Dim jahr As String = GetMaxJahrIndex(m_datasource)

            Dim monat As String = GetMaxMonthIndex(m_datasource, jahr)
            If monat = 12 Then
                tbMonat.Text = 1
                tbJahr.Text = jahr + 1
            Else
                tbMonat.Text = monat + 1
                tbJahr.Text = jahr
            End If
        Catch ex As Exception
            MsgBox("Fehler beim setzen der Jahre/Monate", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the control into read-only state: no adding or closing, and the grid is read-only.
    ''' m_keineBerechtigung records this state for other code to check.
    ''' </summary>
    Private Sub KeineBerechtigung()
        Try
            m_keineBerechtigung = True
            cmdAbschliessen.Enabled = False
            cmdAdd.Enabled = False
            dgStamm.ReadOnly = True
            FlowLayoutPanel1.Enabled = False

            If m_Mode = PMMain.ModeEnum.Kostenuebersicht Then
                ' Without the technical close, costs are hidden completely. The grid is replaced
                ' by an explanatory label, the row holding it is sized to 50, and the year
                ' controls are hidden. The panel is re-enabled so its remaining controls stay
                ' usable.
                If Not m_technischAbgeschlossen Then 'Projekt wurde technisch noch nicht abgeschlossen:
                    dgStamm.Visible = False
                    lbAusgabetext.Visible = True
                    lbAusgabetext.Text = " Dieses Projekt wurde nocht nicht technisch abgeschlossen. Aus diesem Grund werden keine Kosten für dieses Projekt angezeigt."
                    cmdSchnelleUebersicht.Enabled = False
                    TableLayoutPanel1.RowStyles(2).Height = 50
                    FlowLayoutPanel1.Enabled = True
                    tbJahr.Visible = False
                    chkKosten.Visible = False
                    lbNumUpDownJahr.Visible = False
                ElseIf m_technischAbgeschlossen Then
                    FlowLayoutPanel1.Enabled = True
                    chkKosten.Enabled = True
                    tbJahr.Enabled = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#Region "Suchfilter"
    ''' <summary>
    ''' Every key press resets the filter text color and restarts the pause that OnTimer waits for.
    ''' </summary>
    Private Sub txtFilter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        txtFilter.ForeColor = Color.Black
        m_lastKeytime = Now
    End Sub

    ''' <summary>
    ''' Filters only after typing pauses. Each key press in txtFilter_KeyDown resets m_lastKeytime.
    ''' Clearing it before FillList makes the filter run once per pause.
    ''' </summary>
    Private Sub OnTimer(sender As Object, e As System.EventArgs)
        If m_lastKeytime IsNot Nothing Then
            Dim span = Now - m_lastKeytime.Value
            ' The filter runs once 100 ms or more have passed since the last key press.
            If span.TotalMilliseconds >= 100 Then
                m_lastKeytime = Nothing

                ' FillList runs only when PMMain.TextboxEintrag accepts the search text.
                If PMMain.TextboxEintrag(txtFilter.Text, "Suchfeld") Then FillList(txtFilter.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the filter icon reloads the full list with an empty filter, subject to the same
    ''' TextboxEintrag check.
    ''' </summary>
    Private Sub picFilter_Click(sender As Object, e As System.EventArgs) Handles picFilter.Click
        If PMMain.TextboxEintrag(txtFilter.Text, "Suchfeld") Then FillList("")
    End Sub

#End Region

#End Region

End Class
