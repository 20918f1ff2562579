' Shows the companies assigned to one project, lets the user add or remove assignments, and lists
' the contacts of the company in a clicked row. The constructor stores the data source and project
' ID, builds the columns of both grids, and then binds the assignment grid. Clicking an assignment
' row loads its company's contacts into the second grid. The delete column and the add button
' write directly to t_baup_firmenzuw and then rebind the assignment grid. Every failure is passed
' to LogHandler.ShowError instead of being thrown to the caller.
Imports TORTERIO.XMLStructure
Public Class ucFirmenzuweisung
    ''' <summary>
    ''' Shared by every load, insert and delete in this control.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Fixes which project's assignments are listed and which project new assignments are written
    ''' for.
    ''' </summary>
    Private m_ProjektID As Integer
    Public Sub New(ds As TORTERIODataSource, ProjektID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgZuweisungen.AutoGenerateColumns = False
        ' With automatic columns off, only the columns added in LoadStruktur and
        ' LoadStrukturAnsprechpartner appear, whatever fields the bound tables carry.
        dgAnsprechpartner.AutoGenerateColumns = False

        ' Both fields must be set before Loaddaten runs, because it reads them.
        m_ds = ds
        m_ProjektID = ProjektID

        ' Columns are built before any binding, so the data fields map onto the named columns from
        ' the first load.
        LoadStruktur()
        LoadStrukturAnsprechpartner()
        Loaddaten()
    End Sub
    Private Sub LoadStruktur()
        ' The click handlers read the autoid and firmenId values by the column names colAutoid and
        ' colFirmenID, so renaming these columns breaks delete and contact loading.
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colAutoid", "autoid", "autoid", 10, 10, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colFirma", "Firmenname", "firmenname", 10, 180, Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colFirmenID", "FirmenId", "firmenId", 10, 10, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        ' The click handlers treat only a column named colDelete as the delete action.
        TORTERIO.BLL.FMCommon.AddDeleteColumnToDG(dgZuweisungen)
    End Sub
    Private Sub LoadStrukturAnsprechpartner()
        Try
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colAnsprechperson", "Ansprechperson", "Ansprechperson", 10, 140, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colFunktion", "Funktion", "Funktion", 10, 80, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colEmail", "Email", "Email", 10, 80, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colTel", "Telefon", "Telefon", 10, 70, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colMobil", "Mobil", "Mobil", 10, 70, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colTel", "Fax", "Fax", 10, 70, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colAnmerkung", "Anmerkung", "Anmerkung", 10, 170, Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), " " & ex.Message, ex)
        End Try

    End Sub
    Private Sub Loaddaten()
        Try
            ' Replaces the whole binding; the contacts grid keeps whatever it showed last.
            dgZuweisungen.DataSource = Dblayer.GetZugewFirmenByProjektID(m_ds, m_ProjektID)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadDatenAnsprechpartner(ByVal FirmenID As Integer)
        Try

            ' Called with the company ID of a clicked assignment row.
            dgAnsprechpartner.DataSource = TORTERIO.BLL.FMFirmen.GetAnsprechpartnerByFirmenID(m_ds, FirmenID)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), " " & ex.Message, ex)
        End Try

    End Sub
    Private Sub dgZuweisungen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellContentClick
        Try
            ' Header clicks report an index of -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgZuweisungen.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie die Zuweisung wirklich löschen? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        ' The row is removed by its autoid; a value that CInt cannot convert
                        ' throws and ends in the catch below.
                        Dim sql As String = "delete from t_baup_firmenzuw where autoid=" & CInt(dgZuweisungen.Rows(e.RowIndex).Cells("colAutoid").Value)
                        m_ds.ExcecuteNonQuery(sql)
                        ' Rebinds so the deleted row disappears from the grid.
                        Loaddaten()
                    End If
                Else
                    ' A content click anywhere except the delete column loads contacts; CellClick
                    ' does the same, so one click on cell content can load them twice.
                    LoadDatenAnsprechpartner(CInt(dgZuweisungen.Rows(e.RowIndex).Cells("colFirmenID").Value))
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgZuweisungen_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                ' CellClick fires for any part of a cell, so this also covers clicks outside the
                ' cell content.
                If dgZuweisungen.Columns(e.ColumnIndex).Name <> "colDelete" Then
                    LoadDatenAnsprechpartner(CInt(dgZuweisungen.Rows(e.RowIndex).Cells("colFirmenID").Value))
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdZuweisung_Click(sender As Object, e As EventArgs) Handles cmdZuweisung.Click
        Try
            Using f As New TORTERIO.BLL.FDocFirmenAuswahl(m_ds)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog()
                ' Only a company ID above -1 counts as a selection; any other value skips the
                ' insert.
                If f.pFirmenID > -1 Then
                    Dim sql As String = "insert into t_baup_firmenzuw(firmenid,projektid,chuid,chdat) values " & vbNewLine
                    ' The row records the chosen company, this project, the current user's ID and
                    ' the database server's current time.
                    sql = sql & " (" & CStr(f.pFirmenID) & "," & CStr(m_ProjektID) & "," & CStr(DRARALIOSecurityProvider.CurrentUser.ID) & ",getdate())"

                    m_ds.ExcecuteNonQuery(sql)
                    ' Rebinds so the new assignment appears in the grid.
                    Loaddaten()
                End If
            End Using
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucFirmenzuweisung), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub
End Class
