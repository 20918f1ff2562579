''' <summary>
''' Lets the user edit the entries of one lookup type that belong to one parent ID, shown in a grid
''' whose columns LoadStruktur builds before LoadDaten binds the table from Dblayer. Renames stay
''' pending in the row states of m_dt until Save sends each modified row to Dblayer.UpdateLookup, or
''' Discard rolls them back. Adding writes to the database at once and reloads the table. Deleting,
''' allowed only for entries with a count of zero, also writes at once. While Save is enabled, Close
''' refuses to close the form.
''' </summary>
Public Class FLookup
    Dim m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Dim m_ParentID As Integer
    Dim m_Lookuptyp As String
    Dim m_kurztext As String
    Dim m_langtext As String
    ''' <summary>
    ''' Table bound to the grid; its row states are the only record of unsaved renames.
    ''' </summary>
    Dim m_dt As DataTable

    Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource, AutoId As Integer, LookupTyp As String, Kurztext As String, Langtext As String)
        ' This call is required by the designer.
        InitializeComponent()

        m_ds = ds
        m_ParentID = AutoId
        m_Lookuptyp = LookupTyp
        m_kurztext = Kurztext
        m_langtext = Langtext
        ' Without this the grid would add its own column for each table field next to the ones
        ' LoadStruktur defines.
        dglookup.AutoGenerateColumns = False
        cmdClose.Visible = True
    End Sub

    Private Sub FLookup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Label1.Text = "Lookup bearbeiten: " & m_kurztext & " / " & m_langtext

            ' Columns must exist before the data is bound, so that the fields short, cnt and
            ' autoid land in the columns the handlers look up by name.
            LoadStruktur()
            LoadDaten()

            ' Set after loading, so the form opens with nothing pending.
            cmdSave.Enabled = False
            cmdVerwerfen.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            ' The handlers below find these columns by name (colBezeichnung, colAnzahl,
            ' colAutoID), so renaming one here means changing them too.
            PMMain.AddTextboxColumnToDG(dglookup, "coltype", "Type", "type", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dglookup, "colBezeichnung", "Bezeichnung", "short", 100, 150, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dglookup, "colLong", "long", "long", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.AddTextboxColumnToDG(dglookup, "colAnzahl", "anzahl", "cnt", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)
            PMMain.dgAddDeleteColumn(dglookup)
            PMMain.AddTextboxColumnToDG(dglookup, "colAutoID", "autoid", "autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            ' A failed load has shown its message and returns Nothing; the entries shown so far
            ' stay, with their pending renames.
            Dim dt As DataTable = Dblayer.GetLookupdaten(m_ds, m_ParentID, m_Lookuptyp)
            If dt Is Nothing Then Exit Sub
            m_dt = dt
            dglookup.DataSource = m_dt
        Catch ex As Exception
            MsgBox("Fehler beim Laden. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Enabled Save means pending edits; the user must save or discard before the form will
        ' close.
        If cmdSave.Enabled Then
            MsgBox("Daten wurden noch nicht gespeichert.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' Only modified rows are sent. New entries come in through a reload, and deleted rows
            ' are already accepted, so neither shows up here.
            For Each r As DataRow In m_dt.Rows
                Select Case r.RowState
                    Case DataRowState.Modified
                        ' The original value of "short" is passed along with the row, so the
                        ' update receives both the old and the new name. A failed update has
                        ' shown its message; the changes stay pending.
                        If Not Dblayer.UpdateLookup(m_ds, r, CStr(r("short", DataRowVersion.Original))) Then Exit Sub
                End Select
            Next
            ' The saved names become the originals, so a later rename or discard starts from them.
            m_dt.AcceptChanges()

            cmdSave.Enabled = False
            cmdVerwerfen.Enabled = False
        Catch ex As Exception
            MsgBox("Fehler beim Speichern. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            If TextBox1.Text.Length > 0 Then
                ' Written to the database first; the reload then brings in the new row with its
                ' autoid and count.
                Dblayer.InsertLookup(m_ds, m_Lookuptyp, TextBox1.Text, m_ParentID)

                LoadDaten()
                TextBox1.Text = ""
            Else
                MsgBox("Eingabefeld muss ausgefüllt werden. ", MsgBoxStyle.Information)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdVerwerfen_Click(sender As Object, e As EventArgs) Handles cmdVerwerfen.Click
        ' Restores the original values of the modified rows. Rows deleted through the grid were
        ' already accepted, so they do not come back.
        m_dt.RejectChanges()
        cmdSave.Enabled = False
        cmdVerwerfen.Enabled = False
    End Sub

    Private Sub dglookup_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dglookup.CellContentClick
        Try
            ' An entry with a count above zero is in use (its delete icon is blank) and is not deleted.
            If dglookup.Columns(e.ColumnIndex).Name = "colDelete" AndAlso dglookup.Rows(e.RowIndex).Cells("colAnzahl").Value = 0 Then
                If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim lookupId As Integer = CInt(dglookup.Rows(e.RowIndex).Cells("colAutoID").Value)
                    ' The key comes from the autoid column, which is bound to the row's autoid
                    ' field.
                    Dim strsql As String = "delete from t_baup_lookup where autoid=" & lookupId

                    m_ds.ExcecuteNonQuery(strsql)
                    ' Only the deleted row leaves m_dt, so renames not yet saved stay pending.
                    Dim dr As DataRow = CType(dglookup.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
                    dr.Delete()
                    ' Accepting right after Delete removes the row from m_dt entirely, so neither
                    ' Save nor Discard sees it again.
                    dr.AcceptChanges()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dglookup_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dglookup.CellValueChanged
        ' A click in the delete column is not an edit, so it does not enable Save or Discard.
        If dglookup.Columns(e.ColumnIndex).Name <> "colDelete" Then
            cmdSave.Enabled = True
            cmdVerwerfen.Enabled = True
        End If
    End Sub

    Private Sub dglookup_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dglookup.CellFormatting
        Try
            If dglookup.Columns(e.ColumnIndex).Name = "colDelete" Then
                ' Counts above zero swap the delete image for a blank one, which matches the
                ' zero-count rule in CellContentClick.
                If dglookup.Rows(e.RowIndex).Cells("colAnzahl").Value > 0 Then
                    e.Value = Global.GarlaRen.My.Resources.Resources.blank
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message)
        End Try
    End Sub

    Private Sub dglookup_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dglookup.CellValidating
        Try
            ' Header cells report an index of -1 and are skipped.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dglookup.Columns(e.ColumnIndex).Name = "colBezeichnung" Then
                    If PMMain.ContainsSonderzeichen(CStr(e.FormattedValue), True) Then
                        ' An empty entry is let through even if the check flags it; only a
                        ' non-empty flagged name keeps the cell in edit.
                        If e.FormattedValue <> String.Empty Then
                            e.Cancel = True
                            MsgBox("Spalte muss korrekt ausgefüllt werden.", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub
End Class
