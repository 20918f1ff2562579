' Builds the column layout of the shared grid dgStamm for several different data views, with one
' private routine per view, each wrapped in its own Try block. Every routine adds its displayed
' columns first and then the columns under 'Technische Spalten' through the PMMain helpers, and
' finally passes dgStamm to Tools.DataGridViewServiceProvider.Register. All routines write into
' the same grid, and none of them removes columns itself. Column names such as colAutoId,
' colDatumBeginn and colName recur across layouts but are bound to different data fields, so code
' that looks a column up by name gets a different field depending on which layout was built.
Imports TORTERIO.RKVView.CommonUIControls

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

#Region "Load stamm structure"
    ''' <summary>
    ''' Layout keyed on projektnr, with autoid, cnt and rkv_id added last as technical columns.
    ''' </summary>
    Private Sub LoadStrukturProjektuebersicht()
        Try
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colProjektnr", "Projektnummer", "projektnr", 250, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            ' The name column is built with dgAddLinkColumn rather than the textbox helper. It is
            ' the only column in this layout given the Fill autosize mode, so it takes the
            ' remaining width while every other column keeps None.
            PMMain.dgAddLinkColumn(Me.dgStamm, "colName", "Projektname", "projektname", 250, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumBeginn", "Projektbeginn", "Projektbeginn", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumEnde", "Projektende", "Projektende", 100, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "coltatKosten", "tatsächliche Kosten ", "tatsaechlichekostenges", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleRight)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colPlandatenBestand", "B. Plan vorh.", "plandaten_bestand", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colPlandaten", "P. Plan vorh.", "plandaten_vollstaendig", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBezugsgroessen", "Bezug. vorh.", "bezugsgroessen_vollstaendig", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBauleiter", "Bauleiter vorh.", "bauleiter_vollstaendig", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)

            ' Two columns share the header "Status ": colStatus is bound to cnttabg and
            ' colStatusSortierung to sortierungStatus. They differ in the second boolean argument,
            ' False for colStatus and True for colStatusSortierung, which is the same split as
            ' between the technical columns (all False) and the other displayed columns (True).
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colStatus", "Status ", "cnttabg", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colStatusSortierung", "Status ", "sortierungStatus", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colcntFrei", "cntfrei ", "cntfrei", 100, 40, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            'Technische Spalten
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colCnt", "Cnt", "cnt", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colRKVID", "rkvid", "rkv_id", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)

            ' Register is reached only after the last column call returns, so it always receives
            ' the complete layout. If any column call throws, control jumps to the Catch and the
            ' grid is not registered.
            Tools.DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            ' The exception is not rethrown. The caller carries on with whatever columns were
            ' added before the failing call, and the user sees only the appended exception
            ' message.
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Document layout has no projektnr column. Its link column is bound to bezeichnung and is the
    ''' only column here using Fill.
    ''' </summary>
    Private Sub LoadStrukturDokumente()
        Try
            PMMain.dgAddLinkColumn(Me.dgStamm, "colBezeichnung", "Bezeichnung", "bezeichnung", 250, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAZ", "AZ", "az", 100, 50, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumVertrag", "Datum", "datum_vertrag", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumBeginn", "Datum Beginn", "datum_beginn", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumEnde", "Datum Ende", "datum_ende", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumErinnerung", "Datum Erinnerung", "datum_erinnerung", 80, 100, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            'Technische Spalten
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAutoId", "autoid", "categoryid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            ' The technical columns here carry file data (Path, ext, name, label, DocID) instead
            ' of the cnt/rkv_id set of the project layouts. colAutoId, just above, is bound to
            ' categoryid in this layout rather than autoid.
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colPath", "Path", "Path", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colExt", "ext", "ext", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            ' colName is a plain textbox bound to name here, while LoadStrukturProjektuebersicht
            ' uses the same column name for its link column bound to projektname.
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colName", "name", "name", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colLabel", "label", "label", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            ' Unlike the other technical columns of this layout, DocID passes False for the first
            ' boolean argument as well as the second.
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDocID", "DocID", "DocID", 100, 10, DataGridViewAutoSizeColumnsMode.None, False, False, , DataGridViewContentAlignment.MiddleLeft)
            Tools.DataGridViewServiceProvider.Register(dgStamm)

        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Plan data layout starts with a date column from AddDatumColumnToDG. Its text calls leave out
    ''' the optional and alignment arguments. Datum, Bezeichnung and Bemerkung pass False then True
    ''' for the two booleans, while ProjektID passes True then False like the technical columns.
    ''' </summary>
    Private Sub LoadStrukturPlandaten()
        Try
            PMMain.AddDatumColumnToDG(Me.dgStamm, "colDatum", "Datum", "Datum", 100, DataGridViewAutoSizeColumnsMode.None, False, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBezeichnung", "Bezeichnung", "bezeichnung", 250, 250, DataGridViewAutoSizeColumnsMode.Fill, False, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBemerkung", "Bemerkung", "bemerkung", 250, 250, DataGridViewAutoSizeColumnsMode.None, False, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colProjekt", "ProjektID", "ProjektID", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False)
            ' The delete column is added between ProjektID and colAutoId, so it comes before the
            ' technical column. The same helper is also used in LoadStrukturReferatsleitung.
            PMMain.dgAddDeleteColumn(Me.dgStamm)

            'Technische Spalten
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)

            Tools.DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Same column sequence and bound fields as LoadStrukturProjektuebersicht, apart from case:
    ''' projektbeginn and projektende are lower-case here. Several column names and numbers differ,
    ''' though. The link column is colProjektname and the cost column is colKosten, so lookups by
    ''' colName or coltatKosten find nothing in this layout. The second width argument is 80 instead
    ''' of 100 for colProjektnr and the two date columns, and colCnt gets 60 instead of 10.
    ''' </summary>
    Private Sub LoadStrukturKnotenuebersicht()
        Try
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colProjektnr", "Projektnr.", "projektnr", 250, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.dgAddLinkColumn(Me.dgStamm, "colProjektname", "Projektname", "projektname", 250, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumBeginn", "Projektbeginn", "projektbeginn", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colDatumEnde", "Projektende", "projektende", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colKosten", "tatsächliche Kosten ", "tatsaechlichekostenges", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleRight)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colPlandatenBestand", "B. Plan vorh.", "plandaten_bestand", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colPlandaten", "P. Plan vorh.", "plandaten_vollstaendig", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBezugsgroessen", "Bezug. vorh.", "bezugsgroessen_vollstaendig", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            ' The header reads "Beschreibung vorh." with a second width of 90, while the column
            ' name and the bound field bauleiter_vollstaendig match the project overview, where
            ' the header is "Bauleiter vorh.".
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colBauleiter", "Beschreibung vorh.", "bauleiter_vollstaendig", 100, 90, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)

            ' The same pair of "Status " headers as in the project overview, with the same boolean
            ' split between cnttabg and sortierungStatus.
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colStatus", "Status ", "cnttabg", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colStatusSortierung", "Status ", "sortierungStatus", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colcntFrei", "cntfrei ", "cntfrei", 100, 40, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)

            'Technische Spalten
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colCnt", "cnt ", "cnt", 100, 60, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft) 'nur zu Auswertungszwecken
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colRKVID", "rkv_id", "rkv_id", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)

            Tools.DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Smallest layout: one displayed column bound to identbauleiter that fills the width, a delete
    ''' column, and autoid and rkv_id passed with the same arguments the other layouts use for their
    ''' technical columns.
    ''' </summary>
    Private Sub LoadStrukturReferatsleitung()
        Try
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colZuweisung", "Zugewiesene", "identbauleiter", 250, 260, DataGridViewAutoSizeColumnsMode.Fill, True, True, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.dgAddDeleteColumn(Me.dgStamm)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colAutoId", "autoid", "autoid", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgStamm, "colRKVID", "rkv_id", "rkv_id", 100, 10, DataGridViewAutoSizeColumnsMode.None, True, False, , DataGridViewContentAlignment.MiddleLeft)

            Tools.DataGridViewServiceProvider.Register(dgStamm)
        Catch ex As Exception
            MsgBox("Fehler beim Aufbau der Struktur der Daten. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region 'Load stamm structure

End Class
