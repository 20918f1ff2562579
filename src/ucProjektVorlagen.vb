''' <summary>
''' A user control for editing two-level template entries (ebene1/ebene2, each with a description)
''' held in t_baup_vorlagen, reached through the data source passed to the constructor. On load it
''' fills the first-level combo, builds the grid columns, then binds the grid to the rows of the
''' chosen first level. Picking a first-level entry refreshes the description boxes and the
''' second-level combo; picking a second-level entry refreshes the descriptions and the grid. m_dt
''' is the table the grid shows and the one the save button scans for edited rows, while adds go
''' through an insert manager and deletes and updates through Dblayer.
''' </summary>
Public Class ucProjektVorlagen

    ''' <summary>
    ''' Used by every query, insert, update and delete in this control.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    ''' <summary>
    ''' Replaced on each LoadDG call, so grid edits not yet saved are lost when the grid reloads.
    ''' </summary>
    Private m_dt As DataTable

    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource)
        InitializeComponent()
        m_ds = ds

        ' With auto-generation off, the grid shows only the columns LoadStruktur adds, not one per
        ' query column.
        Me.dgVorlagen.AutoGenerateColumns = False
    End Sub

    Private Sub ucProjektVorlagen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadComboID1()
        ' Columns are added before LoadDG binds m_dt, because a grid with auto-generation off and
        ' no columns shows no data.
        LoadStruktur()
        LoadDG()
    End Sub

    Private Sub LoadDaten()
        Try
            ' Matches on the text of both combos, and only the first returned row fills the boxes;
            ' with no rows, the boxes keep their previous text.
            Dim vorlagen As DataTable = Dblayer.GetVorlagenByIDs(m_ds, cmbEbene1.Text, cmbEbene2.Text)
            If vorlagen.Rows.Count > 0 Then
                tbID1Bez.Text = vorlagen.Rows(0).Item("Ebene1bez").ToString
                If Not IsDBNull(vorlagen.Rows(0).Item("Ebene2bez").ToString) Then
                    tbID2Bez.Text = vorlagen.Rows(0).Item("Ebene2bez").ToString
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Laden der Daten", ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            ' The names colID1, colID2 and colAutoid are the ones the delete handler reads back
            ' through r.Cells.
            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colID1", "Ebene 1", "ebene1", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colID1Bez", "Ebene1 Bez", "ebene1Bez", 150, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)

            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colID2", "Ebene 2", "Ebene2", 100, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colID2Bez", "Ebene2 Bez", "Ebene2Bez", 150, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft)

            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colBeschreibung1", "Beschreibung 1", "Beschreibung1", 100, 150, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colBeschreibung2", "Beschreibung 2", "Beschreibung2", 100, 150, DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.MiddleLeft)

            ' The click handler deletes only when the clicked column is named colDelete.
            PMMain.dgAddDeleteColumn(Me.dgVorlagen)
            PMMain.AddTextboxColumnToDG(Me.dgVorlagen, "colAutoid", "autoid", "autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Laden der Daten. ", ex)
        End Try
    End Sub

    Private Sub LoadDG()
        Try
            ' Apostrophes are doubled so the text stays inside the SQL literal, e.g. O'Neil
            ' becomes 'O''Neil'. The grid is filtered by first level only.
            Dim q As String = "select * from t_baup_vorlagen where ebene1='" & Replace(Me.cmbEbene1.Text, "'", "''") & "'"
            m_dt = m_ds.RunQuery(q)
            Me.dgVorlagen.DataSource = m_dt
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Laden der Daten. ", ex)
        End Try
    End Sub

    Private Sub LoadComboID1()
        Try
            Me.cmbEbene1.ValueMember = "ebene1"
            Me.cmbEbene1.DataSource = Dblayer.GetVorlagen(m_ds)
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Befüllen der Combobox", ex)
        End Try
    End Sub

    Private Sub LoadComboID2()
        Try
            Me.cmbEbene2.ValueMember = "ebene2"
            ' Uses the first combo's SelectedValue, which is its ebene1 column because of the
            ' ValueMember set in LoadComboID1, and an empty second-level id.
            Me.cmbEbene2.DataSource = Dblayer.GetVorlagenByIDs(m_ds, CStr(cmbEbene1.SelectedValue), "")
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Befüllen der Combobox", ex)
        End Try
    End Sub

    Private Sub dgVorlagen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgVorlagen.CellContentClick
        Try
            ' Row or column index -1 means a header was clicked, so nothing is done.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim r As DataGridViewRow = Me.dgVorlagen.Rows(e.RowIndex)
                If Me.dgVorlagen.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        ' Any error here, such as an empty autoid cell, is shown and logged below.
                        If Dblayer.DeleteProjektvorlagen(m_ds, CInt(r.Cells("colAutoID").Value), r.Cells("colID1").Value.ToString, r.Cells("colID2").Value.ToString) Then
                            MsgBox("Löschen erfolgreich", MsgBoxStyle.Information)
                            ' Only the first combo is reloaded; the grid changes only if that
                            ' reload fires the selection handlers.
                            LoadComboID1()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucProjektVorlagen), "Fehler beim Löschen", ex)
        End Try
    End Sub

    Private Sub dgVorlagen_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgVorlagen.CellValueChanged
        ' Any cell edit enables saving; a successful save disables it again.
        cmdSave.Enabled = True
    End Sub

    Private Sub cmbEbene1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEbene1.SelectedIndexChanged
        LoadDaten()
        LoadComboID2()
    End Sub

    Private Sub cmbEbene2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEbene2.SelectedIndexChanged
        LoadDaten()
        LoadDG()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Removes the child controls but leaves this control itself in place.
        Me.Controls.Clear()
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            ' All four fields must be filled, or only the hint message is shown.
            If Me.cmbEbene1.Text <> String.Empty AndAlso Me.cmbEbene2.Text <> String.Empty AndAlso Me.tbID1Bez.Text <> String.Empty AndAlso Me.tbID2Bez.Text <> String.Empty Then

                Dim vorlagen As DataTable = Dblayer.GetVorlagenByIDs(m_ds, cmbEbene1.Text, "")
                Dim im As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_BAUP_VORLAGEN")
                ' For a new first level, e.g. "A", PerformInsert runs twice on the same manager:
                ' first after adding the first-level values, then again after adding the
                ' second-level ones. For a known first level, it runs once with all four values.
                If vorlagen.Rows.Count = 0 Then
                    im.AddDataParameter("ebene1", cmbEbene1.Text)
                    im.AddDataParameter("ebene1bez", tbID1Bez.Text)
                    im.PerformInsert()
                    im.AddDataParameter("ebene2", cmbEbene2.Text)
                    im.AddDataParameter("ebene2bez", tbID2Bez.Text)
                    im.PerformInsert()
                Else
                    im.AddDataParameter("ebene1", cmbEbene1.Text)
                    im.AddDataParameter("ebene1bez", tbID1Bez.Text)
                    im.AddDataParameter("ebene2", cmbEbene2.Text)
                    im.AddDataParameter("ebene2bez", tbID2Bez.Text)
                    im.PerformInsert()
                End If

                LoadComboID1()
            Else
                MsgBox("Es müssen alle Felder aufgefüllt werden", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Failures here are only logged, while delete failures go through ShowError.
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Hinzufügen", ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' Only rows in the Modified state are sent; rows added to or deleted from m_dt are
            ' not.
            For Each r As DataRow In Me.m_dt.Rows
                If r.RowState = DataRowState.Modified Then
                    Dblayer.UpdateProjektVorlagen(Me.m_ds, r)
                End If
            Next

            ' If any update throws, the catch skips this message and leaves saving enabled, though
            ' earlier rows were already sent.
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            Me.cmdSave.Enabled = False
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(ucProjektVorlagen), "Fehler beim Speichern", ex)
        End Try
    End Sub

End Class
