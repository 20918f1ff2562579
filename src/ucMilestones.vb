' Shows a project's milestone assignments in an editable grid, loaded from and saved through
' FMProjektLayer. All handlers share one DataTable, m_MileStoneData, which is bound to the grid.
' Child rows take their due date from the top-level parent's DUE_DATE plus their MIN day offset.
' Grid events keep that rule in force: they block edits to child due dates, recompute after a
' parent date changes, and turn the save button on once rows are modified. Close reloads from the
' store, and asks before it throws away edits.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Public Class ucMilestones

    Private m_ds As TORTERIODataSource
    Private m_ProjektID As Integer
    Private m_ProjektNr As String
    Private m_UID As Integer

    ''' <summary>
    ''' The grid's bound table. It is replaced on every reload and is the only source used for both
    ''' the change checks and saving.
    ''' </summary>
    Private m_MileStoneData As DataTable

    Public Sub New(ds As TORTERIODataSource, ProjektID As Integer)

        InitializeComponent()

        dgMilestones.AutoGenerateColumns = False

        m_ProjektID = ProjektID
        m_ds = ds
        m_UID = DRARALIOSecurityProvider.CurrentUser.ID

        LoadDaten()
    End Sub

    Private Sub LoadDaten()
        Try

            ' The grid is unbound first, so it is not left showing the old table while the new one
            ' is loaded and adjusted.
            dgMilestones.DataSource = Nothing
            m_MileStoneData = FMProjektLayer.GetMileStonesProjektAssign(m_ds, m_ProjektID)

            CalculateSubDueDate()
            ' Accepting here makes the derived child dates count as the baseline, not as edits, so
            ' the save button starts disabled.
            m_MileStoneData.AcceptChanges()

            dgMilestones.DataSource = m_MileStoneData
            cmdSave.Enabled = False

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucMilestones), "Fehler beim Laden der Meilensteine!" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub CalculateSubDueDate()
        If m_MileStoneData IsNot Nothing Then
            ' Only top-level rows with a due date can drive children. If several rows share a UID,
            ' the first one found wins.
            Dim baseRows = m_MileStoneData.Select("PARENT_UID is NULL and DUE_DATE is not NULL")
            If baseRows IsNot Nothing AndAlso baseRows.Count > 0 Then
                Dim parentDate As New Dictionary(Of Guid, Date)
                For Each row In baseRows
                    If Not parentDate.ContainsKey(CType(row("UID"), Guid)) Then
                        parentDate.Add(CType(row("UID"), Guid), CType(row("DUE_DATE"), Date))
                    End If
                Next

                ' Each child is shifted from its direct parent's date: a MIN of 5 gives the
                ' parent's DUE_DATE plus five days. Rows whose parent is not top-level, or has no
                ' date, are left unchanged, as are rows with a null MIN.
                For Each row In m_MileStoneData.Select("PARENT_UID is not NULL")
                    If parentDate.ContainsKey(CType(row("PARENT_UID"), Guid)) Then
                        If Not IsDBNull(row("MIN")) Then
                            row("DUE_DATE") = parentDate.Item(CType(row("PARENT_UID"), Guid)).AddDays(CType(row("MIN"), Double))
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try

            If m_MileStoneData IsNot Nothing Then
                FMProjektLayer.InsertUpdateMileStoneAssign(m_ds, m_MileStoneData, m_ProjektID)
            End If
            cmdSave.Enabled = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucMilestones), "Fehler beim Speichern der Meilensteinzuweisungen!" & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Try
            Dim Reload As Boolean = True

            If m_MileStoneData IsNot Nothing Then
                ' GetChanges returns Nothing when nothing changed. The null-conditional then
                ' yields Nothing, which the If treats as false.
                If m_MileStoneData.GetChanges(DataRowState.Modified)?.Rows.Count > 0 Then
                    If MsgBox("Möchten Sie die Änderungen verwerfen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Meilensteine") = MsgBoxResult.No Then
                        Reload = False
                    End If
                End If
            End If

            ' A reload also happens when there are no changes. It is skipped only when the user
            ' declines to discard.
            If (Reload) Then LoadDaten()

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucMilestones), "Fehler beim Zurücksetzen der Meilensteinzuweisungen!" & vbCrLf & ex.Message, ex)
        End Try

    End Sub

    Private Sub dgMilestones_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMilestones.CellEndEdit
        If m_MileStoneData IsNot Nothing Then
            If m_MileStoneData.GetChanges(DataRowState.Modified)?.Rows.Count > 0 Then
                cmdSave.Enabled = True
            End If
        End If

        If e.RowIndex >= 0 Then
            If e.ColumnIndex = colDueDate.Index Then
                ' Only a top-level row's date change affects other rows, and the recalculation
                ' marks the affected children as modified.
                If IsDBNull(dgMilestones.Rows(e.RowIndex).Cells(colParentUID.Name).Value) Then
                    CalculateSubDueDate()
                End If
            End If
        End If
    End Sub

    Private Sub dgMilestones_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgMilestones.CellPainting
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = colChecked.Index Then
                    ' For child rows only the background is painted, which hides the checkbox.
                    If Not IsDBNull(dgMilestones.Rows(e.RowIndex).Cells(colParentUID.Name).Value) Then
                        e.PaintBackground(e.ClipBounds, True)
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgMilestones_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgMilestones.CellBeginEdit
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = colDueDate.Index Then
                    ' A due date can be edited only on a top-level row whose checked cell is true.
                    ' Child dates are always derived from the parent.
                    If Not IsDBNull(dgMilestones.Rows(e.RowIndex).Cells(colParentUID.Name).Value) OrElse dgMilestones.Rows(e.RowIndex).Cells(colChecked.Name).Value = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
