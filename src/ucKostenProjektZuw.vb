' Creates a project from cost-group templates the user checks in a grid. On load it sets the year,
' builds the grid columns, binds every template row and fills the property combo behind a
' placeholder entry. On the add button, inputs are validated first. Each checked template row then
' gets one SAP record for each of the prefixes LH and UH. After the loop, a single project record
' is written if at least one row was checked. The person selector stores personnel numbers in the
' responsible field's Tag, and the add step builds its representative ID from that Tag.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class ucKostenProjektZuw
    ''' <summary>
    ''' Data source passed in at construction; all queries and inserts below go through it.
    ''' </summary>
    Private m_ds As TORTERIODataSource

    Public Sub New(ByVal ds As TORTERIODataSource)
        InitializeComponent()
        m_ds = ds
        ' With auto generation off, the grid shows only the columns that LoadStruktur adds, bound
        ' by their data property names.
        dgVorlagen.AutoGenerateColumns = False
    End Sub

#Region "Laden"
    Private Sub ucKostenProjektZuw_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Raises the maximum first, because a year above it could not be assigned as the value.
        If Now.Year > tbJahr.Maximum Then tbJahr.Maximum = Now.Year
        tbJahr.Value = Now.Year
        ' Columns must exist before LoadDG binds data, since the grid creates none itself.
        LoadStruktur()
        LoadDG()
        LoadLiegenschaften()
    End Sub
    Private Sub LoadStruktur()
        Try
            'alle Datagrids einfärben bzw struktur erstellen
            Dim maxbreitecol1 As Integer = 80  'mind 80 breit
            Dim maxbreitecol2 As Integer = 80  'mind 80 breit

            'Projekte
            PMMain.dgAddCheckboxColumn(dgVorlagen, "colSelect", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True)
            PMMain.AddTextboxColumnToDG(dgVorlagen, "colID1", "Ebene 1", "ebene1", 100, maxbreitecol1, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgVorlagen, "colID1Bez", "Ebene 1 Bez", "Ebene1Bez", 150, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgVorlagen, "colID2", "Ebene 2", "Ebene2", 100, maxbreitecol2, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgVorlagen, "colID2Bez", "Ebene 2 Bez", "Ebene2Bez", 150, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dgVorlagen, "colAutoid", "autoid", "autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)


        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenProjektZuw), "Fehler beim Laden der Daten. ", ex)
        End Try

    End Sub
    Private Sub LoadDG()
        Try
            Dim strsql As String
            strsql = "select * from t_baup_vorlagen"

            ' On a query error the failure is only logged and the grid stays unbound.
            dgVorlagen.DataSource = m_ds.RunQuery(strsql)

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenProjektZuw), "Fehler beim Laden der Daten. ", ex)
        End Try
    End Sub
    Private Sub LoadLiegenschaften()
        Try
            Dim dt As DataTable = FMLiegenschaftsLayer.GetAlleLiegenschaften(m_ds, "Wirtschaftskoerper")
            ' Placeholder row with liegID -1 is put at index 0 and preselected; ValidateInputs
            ' rejects that value, so a real property must be chosen.
            Dim rowb As DataRow = dt.NewRow()
            rowb.Item("liegID") = -1
            rowb.Item("Adresse") = "Bitte auswählen"
            dt.Rows.InsertAt(rowb, 0)
            Me.cmbLiegenschaft.DisplayMember = "Adresse"
            Me.cmbLiegenschaft.ValueMember = "liegid"
            Me.cmbLiegenschaft.DataSource = dt
            Me.cmbLiegenschaft.SelectedIndex = 0

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenProjektZuw), "Fehler beim Befüllen der Liegenschaft", ex)
        End Try
    End Sub
#End Region

#Region "Funktionen"
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            Dim erfolg As Boolean = False

            If ValidateInputs() Then
                Dim projektebenen() As String = {"LH", "UH"}
                For Each dr As DataGridViewRow In dgVorlagen.Rows
                    ' Only checked rows produce records; erfolg notes that at least one was found.
                    If dr.Cells.Item("colSelect").Value = True Then
                        erfolg = True

                        ' Representative ID is the Tag text with semicolons removed plus a
                        ' trailing "1", e.g. Tag "4711;" gives "47111".
                        Dim vertreterid As String = tbVerantwortlicher.Tag.ToString.Replace(";", "") & "1"
                        Dim ebene1bez As String = dr.Cells.Item("colid1bez").Value
                        ' Element code joins project number and level codes, e.g. "P100" with
                        ' Ebene 1 "02" gives "P100.02"; a non-empty Ebene 2 "03" extends it to
                        ' "P100.02.03" and switches the description to the Ebene 2 text.
                        Dim ebene1 As String = tbProjektnummer.Text & "." & dr.Cells.Item("colid1").Value
                        If Not IsDBNull(dr.Cells.Item("colid2").Value) AndAlso dr.Cells.Item("colid2").Value <> String.Empty Then
                            ebene1 &= "." & dr.Cells.Item("colid2").Value
                            ebene1bez = dr.Cells.Item("colid2bez").Value
                        End If


                        ' Each prefix yields one insert, e.g. project "LH.P100" with element
                        ' "LH.P100.02.03", then the same with "UH", so every checked row writes
                        ' two records.
                        For i As Integer = 0 To projektebenen.Length - 1
                            Dim projekt As String = projektebenen(i) & "." & tbProjektnummer.Text
                            Dim pspElement As String = projektebenen(i) & "." & ebene1

                            FMProjektLayer.InsertSAPProjektData(m_ds, projekt, pspElement, ebene1bez, tbJahr.Value.ToString, vertreterid, tbGruppierung.Text, tbProjektbezeichnung.Text)
                        Next

                    End If
                Next
                If erfolg Then
                    ' Written once, after all element inserts, with status 1 and the current time
                    ' converted by FMCommon.ToX14Date.
                    FMProjektLayer.InsertProjektData(m_ds, DRARALIOSecurityProvider.CurrentUser.PNR, tbProjektnummer.Text, cmbLiegenschaft.SelectedValue, tbProjektbezeichnung.Text, 1, FMCommon.ToX14Date(Now))
                    MsgBox("Anlegen erfolgreich", MsgBoxStyle.Information)
                Else
                    MsgBox("Keine Kostengruppen ausgewählt." & vbNewLine & "Projekt wurde nicht angelegt.", MsgBoxStyle.Information)
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenProjektZuw), "Fehler beim Anlegen des Projekts!", ex)
        End Try
    End Sub

    Private Function ValidateInputs() As Boolean
        Try
            ' Every field is checked even after a failure, so all missing inputs are flagged at
            ' once instead of only the first.
            Dim Bed As Boolean = True

            If tbProjektnummer.Text = String.Empty Then
                ErrorProvider1.SetError(tbProjektnummer, "Projektnummer muss ausgefüllt werden!")
                Bed = False
            Else
                ErrorProvider1.SetError(tbProjektnummer, "")
            End If
            If tbProjektbezeichnung.Text = String.Empty Then
                ErrorProvider1.SetError(tbProjektbezeichnung, "Projektbezeichnung muss ausgefüllt werden!")
                Bed = False
            Else
                ErrorProvider1.SetError(tbProjektbezeichnung, "")
            End If
            If tbVerantwortlicher.Text = String.Empty Then
                ErrorProvider1.SetError(tbVerantwortlicher, "Verantwortlicher muss ausgewählt werden!")
                Bed = False
            Else
                ErrorProvider1.SetError(tbVerantwortlicher, "")
            End If
            If tbGruppierung.Text = String.Empty Then
                ErrorProvider1.SetError(tbGruppierung, "Gruppierung muss ausgefüllt werden!")
                Bed = False
            Else
                ErrorProvider1.SetError(tbGruppierung, "")
            End If
            ' "-1" is the placeholder entry added in LoadLiegenschaften.
            If cmbLiegenschaft.SelectedValue = "-1" Then
                ErrorProvider1.SetError(cmbLiegenschaft, "Liegenschaft auswählen")
                Bed = False
            Else
                ErrorProvider1.SetError(cmbLiegenschaft, "")
            End If

            Return Bed

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenProjektZuw), "Fehler bei der Errorbehandlung", ex)
        End Try
        ' Reached only after an exception, so a failed check blocks the insert.
        Return False
    End Function

    Private Sub cmdIpaSelect_Click(sender As Object, e As EventArgs) Handles cmdIpaSelect.Click
        ' The selector receives the responsible field's current Tag along with the data source.
        Dim frm As New TORTERIO.BLL.Persons.PersonSelector(tbVerantwortlicher.Tag, TORTERIO.BLL.Persons.PersonSelector.Berechtigung.Berechtigung_Projekt, m_ds, TORTERIO.BLL.Persons.PersonSelector.FormContent.iPA, TORTERIO.BLL.Persons.PersonSelector.FormInitialState.Former, TORTERIO.BLL.Persons.PersonSelector.ExternalActions.SearchOnly, Nothing)
        frm.ShowSelector(Nothing)
        ' Tag and Text change only when the selector returns personnel numbers; otherwise the
        ' previous choice stays.
        If Not frm.PNRs Is Nothing Then
            tbVerantwortlicher.Tag = frm.PNRs.ToString
            tbVerantwortlicher.Text = frm.Names
        End If
    End Sub
#End Region
End Class
