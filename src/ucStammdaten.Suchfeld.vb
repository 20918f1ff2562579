' Drives the search box and a few actions of a master-data user control. The filter box shows a
' resource placeholder text while empty. Every other text change rebuilds a DataView filter over
' m_dt, refills dgStamm and stores the text in PMMain.pSuchparameter. The control also opens a
' quick-overview report chosen by m_Mode, reloads data when cbKostenLhUh changes, and opens a
' document dialog whose write permission combines a project-dependent security policy with a
' library-wide one.
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.RKVView.CommonUIControls
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.ObjectLibrary.DRARALIO
Imports TORTERIO.ObjectLibrary
Imports GarlaRen.DBLayer
Imports TORTERIO.BLL


Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Same shape as the standard EventHandler signature: a sender plus plain EventArgs.
    ''' </summary>
    Public Delegate Sub DataModifiedEventHandler(sender As Object, e As EventArgs)


#Region "Search Box"

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' The placeholder counts as no search, so the grid is not refilled for it and the stored
        ' search parameter is cleared.
        If txtFilter.Text <> My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Black
            FillList(txtFilter.Text)
            PMMain.pSuchparameter = txtFilter.Text
        Else
            PMMain.pSuchparameter = ""
        End If
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            ' Clearing the text raises TextChanged with an empty string, which makes FillList show
            ' all rows of m_dt.
            txtFilter.Text = ""
        Else
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If

    End Sub

    ''' <summary>
    ''' Text is shown gray on every exit, whatever its content.
    ''' </summary>
    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White

        If txtFilter.Text.Length = 0 Then
            ' Restoring the placeholder raises TextChanged, which only clears pSuchparameter and
            ' leaves the grid as it is.
            txtFilter.Text = My.Resources.strFilterBox
        End If
    End Sub

    Private Sub FillList(Optional Filter As String = "")
        '<Projektnummer>
        '<Bezeichnung>
        '<Beschreibung>
        '<Projektart>
        '<Projektleiter>
        '<Kostenstelle>
        '<Kostenverantwortlicher>
        Try
            ' An empty filter or this literal placeholder skips the expression building and shows
            ' all current rows.
            If Filter <> String.Empty AndAlso Filter <> "Suchtext hier eingeben..." Then

                Dim Suche As String = ""
                ' Builds one OR clause per column, skipping AutoId. For example, filter "12" over
                ' a string column Name and an integer column Nr gives "Name Like '*12*' OR Nr =12
                ' OR ".
                If m_dt IsNot Nothing Then
                    For Each col As System.Data.DataColumn In m_dt.Columns
                        If col.ColumnName <> "AutoId" Then
                            If col.DataType.FullName = (GetType(String)).FullName Then
                                ' Single quotes are doubled so that an apostrophe in the filter
                                ' cannot end the Like literal early.
                                Suche &= col.ColumnName & " Like '*" & Filter.Replace("'", "''") & "*' OR "
                            ElseIf col.DataType.FullName <> (GetType(DateTime)).FullName Then
                                ' DateTime columns are skipped. Other non-string columns are
                                ' compared only when the filter is numeric, with a comma turned
                                ' into the dot that DataView expressions expect.
                                If IsNumeric(Filter) Then Suche &= col.ColumnName & " =" & Filter.Replace(",", ".") & " OR "
                            End If
                        End If
                    Next
                    If Suche <> String.Empty AndAlso m_dt IsNot Nothing Then
                        ' Cuts the trailing "OR " so the expression ends after the last clause.
                        Suche = Suche.Substring(0, Suche.Length - 3)

                        Dim dataView = New DataView(m_dt, Suche, "", DataViewRowState.CurrentRows)
                        Tools.DataGridViewServiceProvider.Fill(Me.dgStamm, dataView)
                        lbFilter.Text = "Anzahl: " & dataView.Count
                    Else
                        ' Reached when no column qualifies, e.g. non-numeric text and no string
                        ' columns.
                        lbFilter.Text = "keine Daten gefunden!"
                    End If
                End If
            Else
                Dim dataView = New DataView(m_dt, "", "", DataViewRowState.CurrentRows)
                Tools.DataGridViewServiceProvider.Fill(Me.dgStamm, dataView)
                lbFilter.Text = "Anzahl: " & m_dt.Rows.Count
            End If
        Catch ex As Exception
            MsgBox("Fehler beim befüllen. " & ex.Message)
        End Try
    End Sub
#End Region

    Private Sub cmdSchnelleUebersicht_Click(sender As Object, e As EventArgs) Handles cmdSchnelleUebersicht.Click
        Try
            ' The report gets a single fixed ID. Its rows are limited by the project-ID filter
            ' scope and the SQL parameters set below.
            Dim rkvIDs As String() = {"000000-000-000"}

            Dim reportPath As String = PlugInManager.ReportsPath

            Dim rep As New FReports(reportPath, "PRO", rkvIDs, m_datasource.Connection, _
                "", DRARALIOSecurityProvider.CurrentUser.Name,
                ReportWindowStyle.ncShowReports,
                EnumReportAusgabe.ncDirectReport)

            rep.Filter = TORTERIO.BLL.DRARALIO.FReports.FilterScope.ncProjectID

            ' Only these two modes lead to a report. For any other mode the window is never shown.
            If m_Mode = PMMain.ModeEnum.Kostenuebersicht Then

                Dim dr As DataRow = Dblayer.GetProjektNr(m_datasource, m_projektID)

                rep.SQLParameters.Add("@projects", CStr(dr("projektnr")))
                rep.SQLParameters.Add("@startyear", 1982)
                rep.SQLParameters.Add("@endyear", 2020)
                rep.SelectedReport = "Projektskostenbericht"
                ' Locking the selection keeps the user on the preset report. Show comes before
                ' RunReport so the output appears in the open window.
                rep.SelectReportEnabled = False
                rep.Show()
                rep.RunReport()

            ElseIf m_Mode = PMMain.ModeEnum.Indexverwaltung Then

                rep.StartPosition = FormStartPosition.CenterScreen

                rep.SQLParameters.Add("@startyear", 1982)
                rep.SQLParameters.Add("@endyear", 2015)

                rep.SelectedReport = "Baukostenindex"
                rep.SelectReportEnabled = False

                rep.Show()
                rep.RunReport()

            End If


        Catch ex As Exception
            MsgBox("Fehler beim Öffnen der Schnellen Übersicht. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cbKostenLhUh_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbKostenLhUh.SelectedValueChanged
        ' Reloads with an empty argument whenever the cost selection changes.
        Loaddaten("")
    End Sub

    Private Sub llDokumente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llDokumente.LinkClicked
        Try
            Dim [lib] As String = "Projektmanagement"

            Dim rkvSec As DRARALIOSecurityPolicy
            Dim locSec As DRARALIOSecurityPolicy

            rkvSec = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend([lib], m_rkvID)
            ' The write flag passed to FDoc evaluates as rkvSec.AllowWrite Or (locSec.AllowWrite
            ' And locSec.GroupLevel), because And binds tighter than Or in VB. The document-server
            ' settings come from PropertyService, with the given defaults.
            locSec = DRARALIOSecurityProvider.GetInheritedSecPolicy([lib])

            'Wenn im Objekt selber UND im Loc-Programm kein Schreibrecht ist, dann SCHREIBSCHUTZ...
            Dim frmDoc = New TORTERIO.BLL.DRARALIO.FDoc(m_datasource, m_PluginManager,
                                                m_CATID, 902, _
                                                "000001-001", _
                                                rkvSec.AllowWrite Or locSec.AllowWrite And locSec.GroupLevel) With {
                     .DocServerPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerPath", "L:\RKVView_Dokumente"),
                     .DocServerVerifyPath = TORTERIO.PropertyService.Get(Of String)("RKVView.Documents.DocServerVerifyPath", "L:\RKVView_Dokumente\Verify"),
                     .DocServerTimeOut = TORTERIO.PropertyService.Get(Of Integer)("RKVView.Documents.Timeout", 120),
                     .DocServerUse = TORTERIO.PropertyService.Get(Of Boolean)("RKVView.Documents.UseDocServer", True)
                    }

            frmDoc.ShowDialog()
            ' ShowDialog blocks until the dialog closes. A modal form is not disposed
            ' automatically on close, so it is released here.
            frmDoc.Dispose()

        Catch ex As Exception
            MsgBox("Fehler beim Dokumentenupload. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
