Imports GarlaRen
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO

''' <summary>The master-data nodes behind the "Stammdaten" button, as an administrator.</summary>
Public Class MasterDataTests
    ''' <summary>
    ''' Only OnDialog sets this field. The answer action runs inside a timer tick while ShowDialog
    ''' blocks, so an assertion failing there would not fail the test directly. Instead the
    ''' exception is parked here and the dialog is closed so ShowDialog returns. Each test then
    ''' asserts the field is Nothing. Being Shared, it is reset at the start of every OnDialog call.
    ''' </summary>
    Private Shared m_DialogError As Exception

    ''' <summary>PMMain with the master-data tree (button "Stammdaten").</summary>
    Private Shared Function OpenStammdaten() As PMMain
        Dim pm = OpenPMMain(100)
        ' The button switches PMMain to the master-data tree, and Click pumps messages afterwards
        ' so the tree exists before ShowNode searches it.
        Click(pm, "cmdPoolUC")
        Return pm
    End Function

    ''' <summary>Selects the master-data node with this text; returns the control then shown.</summary>
    Private Shared Function ShowNode(pm As PMMain, text As String) As ucStammdaten
        Dim tree = Find(Of TreeView)(pm, "trv1")
        ' Only direct children of the first root node are searched. Single throws when no node or
        ' more than one node carries the text, so a renamed or duplicated node fails the test here
        ' rather than later.
        tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = text)
        ' Pumps pending messages so that work queued by the selection finishes before the shown
        ' control is looked up.
        Application.DoEvents()
        ' Several nodes show a control named ucStammdaten, and whichever instance is current is
        ' returned. The filter test relies on this to compare instances before and after a node
        ' switch.
        Return Find(Of ucStammdaten)(pm, "ucStammdaten")
    End Function

    Private Shared Sub Click(c As Control, name As String)
        ' PerformClick runs the handler synchronously, and DoEvents then processes messages it
        ' posted, so assertions after Click see the settled state.
        Find(Of Button)(c, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next dialog of type T that opens (ShowDialog blocks the test's thread) from a timer.</summary>
    Private Shared Function OnDialog(Of T As Form)(answer As Action(Of T)) As Timer
        m_DialogError = Nothing
        ' A Windows Forms timer ticks through the message loop that ShowDialog runs, so the answer
        ' executes on the test's thread while the dialog blocks the caller.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Polls every 50 ms. Forms of type T that are not yet visible are
                                ' skipped, and ticks that find none just return and wait for the
                                ' next one.
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Return
                                ' Stopped before answering, so a nested message loop inside the
                                ' answer, such as a message box, cannot re-enter this handler and
                                ' answer the same form twice.
                                tm.Stop()
                                Try
                                    answer(f)
                                Catch ex As Exception
                                    m_DialogError = ex
                                    ' Closing the dialog lets the blocked ShowDialog return, so
                                    ' the test can reach its check on m_DialogError.
                                    f.Close()
                                End Try
                            End Sub
        tm.Start()
        ' Callers wrap the timer in Using, which disposes it after the call that opens the dialog
        ' and also stops polling if no dialog appeared.
        Return tm
    End Function

    ''' <summary>Chooses, in the PersonSelector stand-in, every person whose row contains the filter text.</summary>
    Private Shared Function ChoosePersons(filter As String) As Timer
        ' The filter text is set before SelectAll and OK, so the chosen persons are whatever rows
        ' the grid holds after filtering; with "Be" the referat test expects two assignments to be
        ' written.
        Return OnDialog(Of HostChooser)(Sub(f)
                                             f.FilterText.Text = filter
                                             f.Grid.SelectAll()
                                             f.OkButton.PerformClick()
                                         End Sub)
    End Function

    Private Shared Function Rows(sql As String) As String()
        ' Each row becomes its values joined by "|", each turned into text by ToString. DBNull
        ' becomes an empty field and numbers use the current culture, which is why expectations
        ' read like "2024|3|113,5" with a comma decimal.
        Return Ds.RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub IndexverwaltungAddsEditsDeletesAndOpensReportAndDocuments()
        ' Only the first box takes the queued Yes and later boxes get OK; here that first box is
        ' the delete confirmation whose text is asserted below.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim uc = ShowNode(OpenStammdaten(), "Indexverwaltung")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Dim jahr = Find(Of NumericUpDown)(uc, "tbJahr"), monat = Find(Of NumericUpDown)(uc, "tbMonat")
            ' Before any add the grid holds 14 rows, and the entry fields propose 2024/3, the
            ' month after the latest 2024 row.
            Assert.Equal({14, 2024, 3}, {g.Rows.Count, jahr.Value, monat.Value})
            Find(Of TextBox)(uc, "tbTextbox1").Text = "112,4"
            Click(uc, "cmdAdd")
            Assert.Equal({15, 2024, 4}, {g.Rows.Count, jahr.Value, monat.Value})
            ' Row 0 is the newest entry. Its average matches the mean of the three 2024 values:
            ' (110,5 + 111,2 + 112,4) / 3 = 334,1 / 3 = 111,3667, shown as 111,367.
            Assert.Equal("111,367", g.Rows(0).Cells("colDurchschnitt").FormattedValue)
            ' The edit reaches the table only on cmdSave; the query then shows month 3 with the
            ' edited 113,5 instead of the added 112,4.
            EditCell(g, "colIndex", 0, "113,5")
            Click(uc, "cmdSave")
            Assert.Equal({"2024|1|110,5", "2024|2|111,2", "2024|3|113,5"}, Rows("select jahr, monat, baukostenindex from t_baup_index where jahr=2024 order by monat"))
            ' The delete cell asks first and is answered Yes. Afterwards the grid is back to 14
            ' rows and the proposed month returns from 4 to 3.
            ClickCell(g, "colDelete", 0)
            Assert.Equal({"Wollen Sie den Eintrag wirklich entfernen? "}, boxes.Shown)
            Assert.Equal({14, 3}, {g.Rows.Count, monat.Value})
            Assert.Empty(Rows("select * from t_baup_index where jahr=2024 and monat=3"))

            Click(uc, "cmdSchnelleUebersicht")
            Dim rep = Application.OpenForms.OfType(Of FReports).Single()
            Assert.Contains("Bericht: Baukostenindex", rep.ReportText)
            rep.Close()
            ' GetTempFileName creates an empty file on disk, giving AddDocument a real path to
            ' store.
            Dim file = IO.Path.GetTempFileName(), docs As Integer
            Using OnDialog(Of FDoc)(Sub(f)
                                        f.AddDocument(file)
                                        docs = Find(Of DataGridView)(f, "dgDoc").Rows.Count
                                        f.Close()
                                    End Sub)
                ' OnLinkClicked is protected, so reflection is used to raise LinkClicked as a user
                ' click would. The call returns only after the document dialog, answered by the
                ' timer above, has closed; the Using then disposes that timer.
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(Of LinkLabel)(uc, "llDokumente"), {New LinkLabelLinkClickedEventArgs(Nothing)})
            End Using
            Assert.Null(m_DialogError)
            ' docs is captured inside the dialog before it closes, because the grid goes away with
            ' the form.
            Assert.Equal(1, docs)
            ' The join on docid yields a row only if both the extension row and the document row
            ' were written; the temp file's name is kept as the document name.
            Assert.Equal({"900|902|" & IO.Path.GetFileName(file)}, Rows("select e.categoryid, e.wid, d.name from t_doc_ext e join ixdoc d on d.id=e.docid where e.rkv_id='000001-001'"))
        End Using
    End Sub

    <Fact>
    Public Sub IndexGrunddatenAddsYearWithItsAverageEditsAndDeletes()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim uc = ShowNode(OpenStammdaten(), "Index-Grunddaten")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            ' 2023 is added as a new base year and stored with factor 1. The 2020 row, which has
            ' factor 1 when nothing was added (see the incomplete-year test), is given 1,065.
            Find(Of NumericUpDown)(uc, "tbJahr").Value = 2023
            Find(Of TextBox)(uc, "tbTextbox3").Text = "Basis 2023"
            Click(uc, "cmdAdd")
            Assert.Equal({"Basis 2020|2020|1,065", "Basis 2023|2023|1"}, Rows("select bezeichnung, jahr, faktor from t_baup_index_grunddaten order by jahr"))
            Assert.Equal(2, g.Rows.Count)
            ' Row 1 is the 2020 entry, because the grid lists the newest year first, as the saved
            ' query confirms.
            EditCell(g, "colBezeichnung", 1, "Basisjahr 2020")
            EditCell(g, "colFaktor", 1, "0,9")
            Click(uc, "cmdSave")
            Assert.Equal({"Basisjahr 2020|2020|0,9", "Basis 2023|2023|1"}, Rows("select bezeichnung, jahr, faktor from t_baup_index_grunddaten order by jahr"))
            ' Deleting the 2023 row (row 0) after the Yes leaves 2020 as the only base year, and
            ' its edited factor 0,9 is reset to 1.
            ClickCell(g, "colDelete", 0)
            Assert.Equal({"Basisjahr 2020|2020|1"}, Rows("select bezeichnung, jahr, faktor from t_baup_index_grunddaten"))
            Assert.Equal(1, g.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub KategorienAddEditDeleteAndEditTheirEntriesInFLookup()
        ' Five OK answers come before two Yes answers. The Yes answers must line up with the
        ' deletion confirmations in the lookup dialog and in the category grid, so adding or
        ' removing any earlier box shifts them onto the wrong question.
        Using boxes As New MessageBoxes(Enumerable.Repeat(DialogResult.OK, 5).Concat({DialogResult.Yes, DialogResult.Yes}).ToArray())
            Dim uc = ShowNode(OpenStammdaten(), "Kategorien")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Dim prio = Find(Of NumericUpDown)(uc, "tbJahr")
            prio.Value = 1
            Find(Of TextBox)(uc, "tbTextbox1").Text = "UMB"
            Find(Of TextBox)(uc, "tbTextbox2").Text = "Umbau"
            Find(Of TextBox)(uc, "tbTextBox4").Text = "Umbauprojekte"
            Click(uc, "cmdAdd")
            ' The entered priority 1 is not what gets stored: the new category is saved as autoid
            ' 3 with priority 3, and the priority field then proposes 4.
            Assert.Equal("3|UMB|Umbau|Umbauprojekte|Kategorie", Rows("select prioritaet, kurztext, langtext, beschreibung, lookuptyp from t_baup_kategorien where autoid=3").Single())
            Assert.Equal({3, 4}, {g.Rows.Count, prio.Value})
            ' colinhalte lists a category's lookup entries joined by commas; row 0 is category 1.
            Assert.Equal("Dach,Fassade", g.Rows(0).Cells("colinhalte").FormattedValue)
            ' A category with entries shows no delete icon; the new one shows the column's icon.
            Dim icon = DirectCast(g.Columns("colDelete"), DataGridViewImageColumn).Image
            Assert.Equal({False, True}, {g.Rows(0).Cells("colDelete").FormattedValue Is icon, g.Rows(2).Cells("colDelete").FormattedValue Is icon})
            ' Row 1 maps to autoid 2, as the query after the save shows.
            EditCell(g, "colLangtext", 1, "Neubauten")
            Click(uc, "cmdSave")
            Assert.Equal("Neubauten", Rows("select langtext from t_baup_kategorien where autoid=2").Single())

            Dim seen As New List(Of String)
            Using OnDialog(Of FLookup)(Sub(f)
                                           Dim lg = Find(Of DataGridView)(f, "dglookup")
                                           ' The empty entry is refused with the box asserted
                                           ' further down, so only Anbau and Erker are added.
                                           For Each eintrag In {"Anbau", "", "Erker"}
                                               Find(Of TextBox)(f, "TextBox1").Text = eintrag
                                               Click(f, "cmdAdd")
                                           Next
                                           seen.Add(String.Join(",", lg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colBezeichnung").Value)))
                                           ' EditCell returns whether the edit was accepted; both
                                           ' names are refused, which is recorded as
                                           ' "False,False".
                                           seen.Add(EditCell(lg, "colBezeichnung", 0, "O'Neil") & "," & EditCell(lg, "colBezeichnung", 0, "Nr#1"))
                                           ' Zubau is saved. The later edit to Vorbau is thrown
                                           ' away by cmdVerwerfen, so row 0 reads Zubau again.
                                           EditCell(lg, "colBezeichnung", 0, "Zubau")
                                           Click(f, "cmdSave")
                                           EditCell(lg, "colBezeichnung", 0, "Vorbau")
                                           Click(f, "cmdVerwerfen")
                                           seen.Add(CStr(lg.Rows(0).Cells("colBezeichnung").Value))
                                           ' Deleting Zubau takes the first Yes answer, which
                                           ' leaves only Erker for category 3.
                                           ClickCell(lg, "colDelete", 0)
                                           Click(f, "cmdClose")
                                       End Sub)
                ' Row 2 is the category added above; its edit cell opens FLookup, which the timer
                ' answers.
                ClickCell(g, "colEdit", 2)
            End Using
            Assert.Null(m_DialogError)
            Assert.Equal({"Anbau,Erker", "False,False", "Zubau"}, seen)
            Assert.Equal({"Erker"}, Rows("select lookupeintrag from t_baup_lookup where pautoid=3"))
            Assert.Contains("Eingabefeld muss ausgefüllt werden. ", boxes.Shown)
            ' Takes the second Yes answer. Deleting the category also removes its remaining lookup
            ' entry, as the last assertion checks.
            ClickCell(g, "colDelete", 2)
            Assert.Equal({"1", "2"}, Rows("select autoid from t_baup_kategorien order by 1"))
            Assert.Empty(Rows("select * from t_baup_lookup where pautoid=3"))
        End Using
    End Sub

    <Fact>
    Public Sub FLookupKeepsEntriesInUseAndUnsavedRenames()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim g = Find(Of DataGridView)(ShowNode(OpenStammdaten(), "Kategorien"), "dgStamm")
            Using OnDialog(Of FLookup)(Sub(f)
                                           Dim lg = Find(Of DataGridView)(f, "dglookup")
                                           ' "Dach" is in use by a project: its blank delete cell deletes nothing.
                                           ClickCell(lg, "colDelete", 0)
                                           Find(Of TextBox)(f, "TextBox1").Text = "Erker"
                                           Click(f, "cmdAdd")
                                           ' A rename stays pending through a click on a cell and the deletion of another entry.
                                           EditCell(lg, "colBezeichnung", 2, "Fassaden")
                                           ClickCell(lg, "colBezeichnung", 0)
                                           ClickCell(lg, "colDelete", 1)
                                           Click(f, "cmdSave")
                                           Click(f, "cmdClose")
                                       End Sub)
                ClickCell(g, "colEdit", 0)
            End Using
            Assert.Null(m_DialogError)
            ' Exactly one box was shown: the confirmation for deleting row 1. This proves the
            ' click on the blank cell raised none.
            Assert.Equal({"Wollen Sie den Eintrag wirklich löschen?"}, boxes.Shown)
            ' Row 1, Fassade, was deleted, and the added Erker was saved under its pending new
            ' name, leaving Dach and Fassaden.
            Assert.Equal({"Dach", "Fassaden"}, Rows("select lookupeintrag from t_baup_lookup where pautoid=1 order by 1"))
        End Using
    End Sub

    ''' <summary>A rename the database refuses stays pending: Save stays enabled and Schließen refuses to close.</summary>
    <Fact>
    Public Sub FLookupKeepsARefusedRenamePending()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim g = Find(Of DataGridView)(ShowNode(OpenStammdaten(), "Kategorien"), "dgStamm")
            ' NOT VALID lets PostgreSQL add the check without testing stored rows, while later
            ' inserts and updates must pass it. The 18-character name below is therefore refused.
            Ds.ExcecuteNonQuery("alter table t_baup_lookup add constraint eintrag_kurz check (length(lookupeintrag) < 12) not valid")
            Try
                Using OnDialog(Of FLookup)(Sub(f)
                                               EditCell(Find(Of DataGridView)(f, "dglookup"), "colBezeichnung", 0, "Dachgeschossausbau")
                                               Click(f, "cmdSave")
                                               Assert.True(Find(Of Button)(f, "cmdSave").Enabled)
                                               Click(f, "cmdClose")
                                               ' Schließen leaves the form open while the rename is
                                               ' pending, so the form is closed directly to let
                                               ' ShowDialog return.
                                               Assert.True(f.Visible)
                                               f.Close()
                                           End Sub)
                    ClickCell(g, "colEdit", 0)
                End Using
            Finally
                ' Dropped in Finally, so later tests find the table without the constraint even
                ' when an assertion fails.
                Ds.ExcecuteNonQuery("alter table t_baup_lookup drop constraint if exists eintrag_kurz")
            End Try
            Assert.Null(m_DialogError)
            Assert.Contains("Daten wurden noch nicht gespeichert.", boxes.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub BezugsgroessenAddEditDelete()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim pm = OpenStammdaten()
            ' Runs before the node is shown, so the grid loads the trimmed rows. It removes Bezug
            ' lookups above autoid 100 and every Bezugsgrößen value row.
            Ds.ExcecuteNonQuery("delete from t_baup_lookup where lookuptyp='Bezug' and autoid>100; delete from t_baup_bezugsgroessen_lookup")
            Dim uc = ShowNode(pm, "Bezugsgrößenverwaltung")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Find(Of TextBox)(uc, "tbTextbox1").Text = "Nutzfläche"
            Click(uc, "cmdAdd")
            ' The new entry is stored with priority 3 and, alongside it, a value row with project
            ' 0 and value 0, as the next assertion shows.
            Assert.Equal({"4|Bruttogrundfläche|1", "5|Nutzfläche|3"}, Rows("select autoid, lookupeintrag, prioritaet from t_baup_lookup where lookuptyp='Bezug' order by 1"))
            Assert.Equal({"5|0|0"}, Rows("select lookupid, projektautoid, wert from t_baup_bezugsgroessen_lookup"))
            EditCell(g, "colBezeichnung", 1, "Nettofläche")
            EditCell(g, "colPrioritaet", 1, "5")
            Click(uc, "cmdSave")
            Assert.Equal({"4|Bruttogrundfläche|1", "5|Nettofläche|5"}, Rows("select autoid, lookupeintrag, prioritaet from t_baup_lookup where lookuptyp='Bezug' order by 1"))
            ' Deleting the entry also removes its value row.
            ClickCell(g, "colDelete", 1)
            Assert.Equal({"4|Bruttogrundfläche|1"}, Rows("select autoid, lookupeintrag, prioritaet from t_baup_lookup where lookuptyp='Bezug'"))
            Assert.Empty(Rows("select * from t_baup_bezugsgroessen_lookup"))
            Assert.Equal(1, g.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReferatsleitungCreatesHeadsAssignsAndRemovesStaff()
        ' Both queued answers are Yes, so the confirmations raised by the removals below are
        ' accepted in either order.
        Using boxes As New MessageBoxes(DialogResult.Yes, DialogResult.Yes)
            Dim uc = ShowNode(OpenStammdaten(), "Referatsleitung verwalten")
            Dim g = Find(Of DataGridView)(uc, "dgStamm")
            Dim cb = Find(Of ComboBox)(uc, "cbKostenLhUh")
            ' At the start, head REF is selected and its first assignment is BAU.
            Assert.Equal({"REF", "BAU"}, {cb.Text, g.Rows(0).Cells("colZuweisung").Value})
            Using ChoosePersons("Bauleiter")
                ' The chooser opens from this click; the Using disposes the answering timer once
                ' the click returns.
                Click(uc, "cmdAddReferatsleiter")
            End Using
            Assert.Equal({"1|0000005", "2|0000007"}, Rows("select autoid, referatsleiterpnr from t_baup_referatsleiter order by 1"))
            ' The head list is reloaded, sorted by ident, and the new head BAU is selected with no
            ' staff yet.
            Assert.Equal({"BAU", "REF"}, cb.Items.Cast(Of DataRowView).Select(Function(r) r("ident")))
            Assert.Equal({"BAU", "0"}, {cb.Text, g.Rows.Count.ToString()})
            Using ChoosePersons("Be")
                ' Each person chosen in the chooser is assigned to the selected head, here head 2.
                Click(uc, "cmdAdd")
            End Using
            Assert.Equal({"2|0000006", "2|0000007"}, Rows("select referatsleiterid, bauleiterpnr from t_baup_referatszuweisungen where referatsleiterid=2 order by 2"))
            Assert.Equal({"BAU", "CAF"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colZuweisung").Value))
            ' Row 0 (BAU) is removed, and only the other assignment of head 2 stays.
            ClickCell(g, "colDelete", 0)
            Assert.Equal({"2|0000006"}, Rows("select referatsleiterid, bauleiterpnr from t_baup_referatszuweisungen where referatsleiterid=2"))
            ' Removing head 2 leaves head 1 and its own assignment untouched, and REF becomes
            ' selected again.
            Click(uc, "cmdDelReferatsleiter")
            Assert.Equal({"1|0000005"}, Rows("select autoid, referatsleiterpnr from t_baup_referatsleiter"))
            Assert.Equal({"1|0000007"}, Rows("select referatsleiterid, bauleiterpnr from t_baup_referatszuweisungen"))
            Assert.Equal({"REF", "BAU"}, {cb.Text, g.Rows(0).Cells("colZuweisung").Value})
        End Using
    End Sub

    <Fact>
    Public Sub IncompleteYearEmptyFieldsAndDeclinedOverwriteChangeNothing()
        ' Only the first box gets No, which declines the overwrite question; every later box gets
        ' OK.
        Using boxes As New MessageBoxes(DialogResult.No)
            Dim pm = OpenStammdaten()
            Dim uc = ShowNode(pm, "Indexverwaltung")
            Find(Of NumericUpDown)(uc, "tbMonat").Value = 1
            Find(Of TextBox)(uc, "tbTextbox1").Text = "99"
            ' Month 1 of 2024 already exists, so adding asks to overwrite; the No keeps 110,5.
            Click(uc, "cmdAdd")
            uc = ShowNode(pm, "Index-Grunddaten")
            Find(Of NumericUpDown)(uc, "tbJahr").Value = 2024
            Find(Of TextBox)(uc, "tbTextbox3").Text = "Basis 2024"
            ' 2024 has fewer than 12 monthly values, so the base year is refused.
            Click(uc, "cmdAdd")
            uc = ShowNode(pm, "Kategorien")
            Find(Of TextBox)(uc, "tbTextbox1").Text = "UMB"
            Find(Of TextBox)(uc, "tbTextBox4").Text = "Umbauprojekte"
            ' The long text is left empty, so the category is refused.
            Click(uc, "cmdAdd")
            uc = ShowNode(pm, "Bezugsgrößenverwaltung")
            ' An empty name is refused.
            Click(uc, "cmdAdd")
            Assert.Equal({"Zu dem ausgewähltem Jahr und Monat gibt es bereits einen Wert." & vbNewLine & " Wollen Sie den alten Wert erstetzen?",
                          "Es sind noch keine 12 Monatswerte eingegeben.", "Felder müssen korrekt ausgefüllt werden. ", "Eingabefeld muss ausgefüllt werden."}, boxes.Shown)
            Assert.Equal("110,5", Rows("select baukostenindex from t_baup_index where jahr=2024 and monat=1").Single())
            ' All counts match the starting data: one base year with factor 1, two categories and
            ' six lookup rows.
            Assert.Equal({"1", "1", "2", "6"}, {Rows("select * from t_baup_index_grunddaten").Length, Rows("select * from t_baup_index_grunddaten where faktor=1").Length,
                                              Rows("select * from t_baup_kategorien").Length, Rows("select * from t_baup_lookup").Length}.Select(Function(n) n.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub FilterNarrowsTheGridAndUnsavedEditsKeepTheNodeUntilDiscarded()
        Using boxes As New MessageBoxes()
            Dim pm = OpenStammdaten()
            Dim uc = ShowNode(pm, "Kategorien")
            Dim g = Find(Of DataGridView)(uc, "dgStamm"), filter = Find(Of TextBox)(uc, "txtFilter")
            ' Setting Text filters the grid at once, and "neu" matches the short text NEU.
            filter.Text = "neu"
            Assert.Equal({"NEU"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colKurztext").Value))
            Assert.Equal("Anzahl: 1", Find(Of Label)(uc, "lbFilter").Text)
            filter.Text = ""
            Assert.Equal(2, g.Rows.Count)
            ' An unsaved edit enables cmdSave.
            EditCell(g, "colKurztext", 0, "SAN2")
            Assert.True(Find(Of Button)(uc, "cmdSave").Enabled)
            ' Switching nodes with a pending edit shows the warning and keeps the same control on
            ' screen.
            Assert.Same(uc, ShowNode(pm, "Indexverwaltung"))
            Assert.Equal({"Daten sind noch nicht gespeichert."}, boxes.Shown)
            ' cmdClose discards the edit and the cell reverts to SAN. After that, the next node
            ' switch succeeds.
            Click(uc, "cmdClose")
            Assert.Equal("SAN", g.Rows(0).Cells("colKurztext").Value)
            Assert.Equal("Index-Grunddaten", Find(Of Label)(ShowNode(pm, "Index-Grunddaten"), "lbUeberschrift").Text)
            Assert.Equal("SAN", Rows("select kurztext from t_baup_kategorien where autoid=1").Single())
        End Using
    End Sub
End Class
