' Builds two Excel reports from project data and opens a configured evaluation workbook after
' each. Each button first checks that its evaluation workbook exists, deletes the previously
' generated file, regenerates it and then starts a new visible Excel instance on the evaluation
' workbook, not on the generated file. The project report comes from
' FMProjektLayer.ExcelReportAusgabe. The order report is built here by ReportAuftrag, which
' queries projects, invoices, cost areas and companies, fills a 2-D array in memory and writes it
' to the sheet in one step. All paths are read once in the constructor.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL

Public Class FReport_Projektstamm
    ''' <summary>
    ''' Data source used for every query here and handed to FMProjektLayer for the project report.
    ''' </summary>
    Private m_ds As TORTERIODataSource

    ''' <summary>
    ''' The configured folder and the file name are joined by plain concatenation, so the setting
    ''' must end with a path separator, as the default C:\Temp\ does.
    ''' </summary>
    Private m_Speicherort As String
    ''' <summary>
    ''' Workbook opened after the project report is generated; if it does not exist, nothing is
    ''' generated.
    ''' </summary>
    Private m_AuswertungProjekt As String

    ''' <summary>
    ''' Built like m_Speicherort, so the folder setting needs a trailing separator here too.
    ''' </summary>
    Private m_SpeicherortAuftragsliste As String
    ''' <summary>
    ''' Workbook opened after the order list is generated; its existence gates generation.
    ''' </summary>
    Private m_AuswertungAuftrag As String


    Private Const FilenameSpeichernProjekt = "Projektdaten.xlsx"
    Private Const FilenameSpeichernAuftrag = "Auftragsdaten.xlsx"

    ''' <summary>
    ''' The second argument of each PropertyService.Get call is the default path used for that
    ''' setting.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource)
        InitializeComponent()
        m_ds = ds

        m_Speicherort = PropertyService.Get("RKVView.Projektmanagement.CreatePath", "C:\Temp\") & FilenameSpeichernProjekt
        m_AuswertungProjekt = PropertyService.Get("RKVView.Projektmanagement.ProjektAuswertungFilename", "C:\Temp\ProjektListe.xls")

        m_SpeicherortAuftragsliste = PropertyService.Get("RKVView.Projektmanagement.CreatePathAuftrag", "C:\Temp\") & FilenameSpeichernAuftrag
        m_AuswertungAuftrag = PropertyService.Get("RKVView.Projektmanagement.ProjektAuftragFilename", "d:\AuftragsListe.xls")

    End Sub

    Private Sub cmdProjektauswertung_Click(sender As Object, e As EventArgs) Handles cmdProjektauswertung.Click
        Try
            ' Generation runs only if the evaluation workbook exists; otherwise nothing is deleted
            ' or written, and the user gets a message naming the missing path.
            If System.IO.File.Exists(m_AuswertungProjekt) Then
                If System.IO.File.Exists(m_Speicherort) Then
                    ' Removing the old output first means a failed run leaves no stale file behind
                    ' for the evaluation workbook.
                    System.IO.File.Delete(m_Speicherort)
                End If

                FMProjektLayer.ExcelReportAusgabe(m_ds, m_Speicherort)

                Dim ExcelApp

                ' Late-bound COM automation: each click starts a new Excel process, which is left
                ' open for the user.
                ExcelApp = CreateObject("Excel.Application")

                ExcelApp.Visible = True
                ExcelApp.Workbooks.Open(m_AuswertungProjekt)

            Else
                MsgBox("File nicht vorhanden. " & m_AuswertungProjekt, MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FReport_Projektstamm), "Fehler beim Starten der Finauswertung" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdReportAuftrag_Click(sender As Object, e As EventArgs) Handles cmdReportAuftrag.Click
        Try
            If System.IO.File.Exists(m_AuswertungAuftrag) Then
                If System.IO.File.Exists(m_SpeicherortAuftragsliste) Then
                    System.IO.File.Delete(m_SpeicherortAuftragsliste)
                End If

                ' ReportAuftrag catches and shows its own errors, so execution continues and the
                ' evaluation workbook is opened even when generation failed.
                ReportAuftrag(m_SpeicherortAuftragsliste)

                Dim ExcelApp

                ExcelApp = CreateObject("Excel.Application")

                ExcelApp.Visible = True
                ExcelApp.Workbooks.Open(m_AuswertungAuftrag)

            Else
                MsgBox("File nicht vorhanden. " & m_AuswertungAuftrag, MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FReport_Projektstamm), "Fehler beim Starten der Finauswertung" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdclose_Click(sender As Object, e As EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the order list to a new workbook saved at ExcelSpeicherort. Row 1 holds the header;
    ''' each main-query row fills 11 columns, and rows for cost areas that have no invoices are
    ''' inserted between projects, filling only the first 7 columns.
    ''' </summary>
    Private Sub ReportAuftrag(ByVal ExcelSpeicherort As String)
        Dim oExcel As Object = Nothing
        Try
            ' This instance is separate from the one the click handler opens later, and it is
            ' closed after saving, or after a failure.
            oExcel = CreateObject("Excel.Application")
            oExcel.Visible = True
            oExcel.Workbooks.Add()

            Dim oBook = oExcel.Workbooks(1)
            Dim oSheet = oExcel.Worksheets(1)
            oSheet.Select()


            Dim RowIdx As Int32 = 1
            Dim ColIdx As Int32 = 1

            Dim AktColIdx As Int32 = ColIdx


            Dim Query As String = ""
            ' Invoices are matched to a project's cost area by Symbol = Bereich. An invoice
            ' without a matching area keeps empty area columns, and areas without invoices do not
            ' appear in this result at all, which is why the extra queries below add them.
            Query = "select daten.Projektnr,daten.Projektname,stamm.Symbol,stamm.Beschreibung as symbolbeschreibung,stamm.Auftragssumme,stamm.Auftragssumme2,stamm.BewilligteSumme," & vbCrLf
            Query = Query & "stamm.bewilligteSumme2,stamm.BewilligungDurch2," & vbCrLf
            Query = Query & "rech.RechnungsNr,rech.Rechnungstext, rech.Nettobetrag,rech.FirmenID,firma.firma" & vbCrLf
            Query = Query & " from T_BAUP_PROJEKTDATEN daten" & vbCrLf
            Query = Query & " left join T_RV_RECHNUNGEN rech on  rech.Projektnr = daten.Projektnr" & vbCrLf
            Query = Query & "left join  T_BAUP_PROJEKTSTAMMDATEN stamm on stamm.Symbol = rech.Bereich and stamm.Projektnr = daten.Projektnr" & vbCrLf
            Query = Query & "left join T_FIRMENVERWALTUNG firma on firma.AutoId = rech.FirmenID" & vbCrLf
            ' Sorting on the project number padded with zeros to 10 characters orders numeric
            ' strings by value: '9' becomes '0000000009' and sorts before '12' ('0000000012').
            ' Longer numbers are sorted by their last 10 characters only.
            Query = Query & "order by  right('0000000000' + daten.projektnr ,10),Symbol,firma"


            Dim dt As DataTable = m_ds.RunQuery(Query)

            Dim oExcelReport As System.Array
            oExcelReport = oSheet.UsedRange.Value2
            ' The array is 1-based and sized to the header, the rows of the main query and one row
            ' per cost area, the most the extra cost-area rows can take; 26 columns wide. For 50
            ' query rows and 30 cost areas this reads A1:Z81.
            Dim Zeilen As Int32 = dt.Rows.Count + 1 + CInt(m_ds.GetValue("select count(*) from T_BAUP_PROJEKTSTAMMDATEN"))
            oExcelReport = oSheet.Range("A1:Z" & Zeilen).Value2

            ' The header routine takes its indices ByVal, so RowIdx still points at row 1 and is
            ' advanced here.
            UeberschriftReportAuftragsliste(oExcelReport, RowIdx, ColIdx)
            RowIdx = RowIdx + 1

            Dim oldprojektnr As String = ""
            Dim nProj As New List(Of String)

            For Each zeile As DataRow In dt.Rows

                ' Rows of one project are contiguous because of the ORDER BY, so a change against
                ' the previous row marks the end of a project; on the first row this block is
                ' skipped.
                If oldprojektnr <> zeile.Item("projektnr").ToString And oldprojektnr <> String.Empty Then
                    ' nProj records handled numbers. This check and the Add below use the current
                    ' row's number, while the inserted rows belong to oldprojektnr, the project
                    ' just finished.
                    If nProj.Contains(zeile.Item("projektnr")) Then
                    Else

                        Dim Query_bereiche As String = "select T_BAUP_PROJEKTSTAMMDATEN.*,projektname from T_BAUP_PROJEKTSTAMMDATEN " & vbCrLf
                        Query_bereiche = Query_bereiche & "left join t_baup_projektdaten daten on t_baup_projektstammdaten.projektnr= daten.projektnr" & vbCrLf
                        ' Apostrophes are doubled so the value stays inside the SQL string
                        ' literal, e.g. A'1 is sent as 'A''1'.
                        Query_bereiche = Query_bereiche & " where T_BAUP_PROJEKTSTAMMDATEN.projektnr  = '" & oldprojektnr.Replace("'", "''") & "' and Symbol not in " & vbCrLf
                        ' The Bereich is not null filter matters because NOT IN yields no rows
                        ' once the subquery contains a NULL.
                        Query_bereiche = Query_bereiche & " (select distinct bereich from T_RV_RECHNUNGEN where Bereich is not null and T_RV_RECHNUNGEN.Projektnr = T_BAUP_PROJEKTSTAMMDATEN.projektnr)" & vbCrLf

                        Dim dt_bereich As DataTable = m_ds.RunQuery(Query_bereiche)
                        For Each row As DataRow In dt_bereich.Rows
                            AktColIdx = ColIdx

                            oExcelReport(RowIdx, 1) = row("projektnr")
                            AktColIdx = AktColIdx + 1
                            oExcelReport(RowIdx, 2) = row("projektname")
                            AktColIdx = AktColIdx + 1
                            ' Cost-area rows stop at column 7 (description); invoice columns 8 to
                            ' 11 stay empty for them.
                            oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("bewilligteSumme").ToString)
                            AktColIdx = AktColIdx + 1
                            oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("auftragssumme").ToString)
                            AktColIdx = AktColIdx + 1
                            oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("auftragssumme2").ToString)
                            AktColIdx = AktColIdx + 1
                            oExcelReport(RowIdx, AktColIdx) = row("symbol")
                            AktColIdx = AktColIdx + 1
                            oExcelReport(RowIdx, AktColIdx) = row("beschreibung")
                            AktColIdx = AktColIdx + 1

                            RowIdx = RowIdx + 1

                        Next

                        nProj.Add(zeile.Item("projektnr"))
                    End If
                End If

                AktColIdx = ColIdx

                ' Columns 1 and 2 use fixed indices while AktColIdx is still counted up, so from
                ' column 3 on the writes follow the header order.
                oExcelReport(RowIdx, 1) = zeile.Item("projektnr")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, 2) = zeile.Item("projektname")
                AktColIdx = AktColIdx + 1

                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(zeile.Item("bewilligteSumme").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(zeile.Item("auftragssumme").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(zeile.Item("auftragssumme2").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = zeile.Item("symbol")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = zeile.Item("symbolbeschreibung")
                AktColIdx = AktColIdx + 1

                oExcelReport(RowIdx, AktColIdx) = zeile.Item("rechnungsnr")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = zeile.Item("rechnungstext")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = zeile.Item("firma")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(zeile.Item("Nettobetrag").ToString)
                AktColIdx = AktColIdx + 1

                ' Remembered so the next row can detect a project change and so the closing query
                ' below knows the last project.
                oldprojektnr = zeile.Item("projektnr").ToString

                RowIdx = RowIdx + 1
            Next


            'Pürfen wenn Symbol nicht in in t- RVRECHNUNG nehmen. 



            Dim _Query_bereiche As String = "select T_BAUP_PROJEKTSTAMMDATEN.*,projektname from T_BAUP_PROJEKTSTAMMDATEN " & vbCrLf
            ' Cost areas are only emitted when the next project starts, so the areas of the last
            ' project are added here after the loop.
            _Query_bereiche = _Query_bereiche & "left join t_baup_projektdaten daten on t_baup_projektstammdaten.projektnr= daten.projektnr" & vbCrLf
            _Query_bereiche = _Query_bereiche & " where T_BAUP_PROJEKTSTAMMDATEN.projektnr  = '" & oldprojektnr.Replace("'", "''") & "' and Symbol not in " & vbCrLf
            _Query_bereiche = _Query_bereiche & " (select distinct bereich from T_RV_RECHNUNGEN where Bereich is not null and T_RV_RECHNUNGEN.Projektnr = T_BAUP_PROJEKTSTAMMDATEN.projektnr)" & vbCrLf

            Dim _dt_bereich As DataTable = m_ds.RunQuery(_Query_bereiche)
            For Each row As DataRow In _dt_bereich.Rows
                AktColIdx = ColIdx

                oExcelReport(RowIdx, 1) = row("projektnr")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, 2) = row("projektname")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("bewilligteSumme").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("auftragssumme").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = FMProjektLayer.AnzeigeDoubleWerte(row("auftragssumme2").ToString)
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = row("symbol")
                AktColIdx = AktColIdx + 1
                oExcelReport(RowIdx, AktColIdx) = row("beschreibung")
                AktColIdx = AktColIdx + 1

                RowIdx = RowIdx + 1

            Next


            ' One bulk assignment writes the array back to the same range it was read from,
            ' instead of one COM call per cell.
            oSheet.Range("A1:Z" & Zeilen).Value2 = oExcelReport

            oSheet.Columns("A:Z").EntireColumn.AutoFit
            ' Column H is the invoice-number column, the 8th in the layout.
            oSheet.Columns("H:H").NumberFormat = "@"

            ' Saves to the path the click handler has already cleared.
            oBook.saveas(FileName:=ExcelSpeicherort)

            ' This generating instance is closed before the handler starts its own Excel for the
            ' evaluation workbook.
            oExcel.quit()
            oBook = Nothing
            oBook = Nothing
            oExcel = Nothing

        Catch ex As Exception
            ' Excel is quit on failure too; the error is shown and not rethrown, so the caller
            ' carries on.
            If oExcel IsNot Nothing Then oExcel.quit()
            LogHandler.ShowError(GetType(FReport_Projektstamm), "Fehler beim Report " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Writes 11 column titles into row idxRow from idxCol onward; their order must match the cell
    ''' writes in ReportAuftrag. The array is changed in place, and the caller's row and column
    ''' counters stay unchanged.
    ''' </summary>
    Private Sub UeberschriftReportAuftragsliste(ByRef x As Object, ByVal idxRow As Int32, ByVal idxCol As Int32)
        Try
            x(idxRow, idxCol) = "Projektnr"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Projektname"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Bewilligte Summe"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Auftragssumme"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Auftragsumme 2"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Symbol"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Symbolbeschreibung"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Rechnungsnummer"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Rechnungstext"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Firmenname"
            idxCol = idxCol + 1
            x(idxRow, idxCol) = "Nettobetrag"
            idxCol = idxCol + 1

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektstammdaten), "Fehler beim Report/Überschrift" & ex.Message, ex)

        End Try
    End Sub

End Class
