Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
''' <summary>
''' Lists the RKV-IDs of the graphic elements assigned to project m_ProjektID
''' (t_baup_zuweisungen_rkvids), assigns the elements currently selected in the host
''' (PMMain.SelElements) and removes an assignment through the delete column.
''' </summary>
Public Class ucZuweisungRKVIDs
    ''' <summary>
    ''' The data source that every query and delete of this control goes through.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    Private m_PlugInManager As PlugInManager
    ''' <summary>
    ''' The project whose assignments are listed, inserted and deleted here; as an Integer it puts
    ''' only digits into the SQL text of Loaddaten.
    ''' </summary>
    Private m_ProjektID As Integer
    Public Sub New(ds As TORTERIODataSource, PlugInManager As PlugInManager, ProjektID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Set before any binding, so that the query result fills only the columns LoadStruktur
        ' defines and adds no generated column for each field.
        dgZuweisungen.AutoGenerateColumns = False
        m_ds = ds
        m_PlugInManager = PlugInManager
        m_ProjektID = ProjektID

        ' The columns must exist before the first bind, so that their field names rkvid and crdat
        ' pick up the query's fields.
        LoadStruktur()
        Loaddaten()
    End Sub
    Private Sub LoadStruktur()
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colRKVID", "RKV-ID", "rkvid", 50, 180, Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colCrdat", "Zugewiesen am", "crdat", 20, 120, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        TORTERIO.BLL.FMCommon.AddDeleteColumnToDG(dgZuweisungen)
    End Sub
    Private Sub Loaddaten()
        Try
            ' Rows come sorted by RKV-ID, so a newly assigned element appears in its sorted place
            ' after the reload.
            Dim sql As String = "select rkvid,crdat from t_baup_zuweisungen_rkvids where projektid=" & m_ProjektID & " order by rkvid"
            ' Each reload replaces the whole binding; cmdZuweisung_Click and the delete handler
            ' call this after every change.
            dgZuweisungen.DataSource = m_ds.RunQuery(sql)
        Catch ex As Exception
            ' On a failed query the grid keeps whatever it showed before.
            TORTERIO.LogHandler.ShowError(GetType(ucZuweisungRKVIDs), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub
    Private Sub cmdZuweisung_Click(sender As Object, e As EventArgs) Handles cmdZuweisung.Click
        Try
            Dim elements As TORTERIOCollections.TORTERIOHashArrayList = PMMain.SelElements
            ' Nothing and an empty selection both end here with the message and no database call.
            If elements Is Nothing OrElse elements.Count = 0 Then
                MsgBox("Es sind keine grafischen Elemente markiert.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The keys of the selection are the RKV-IDs. If one insert fails, the loop stops
            ' there, the earlier inserts stay and the grid is not reloaded.
            For Each rkvid As String In elements.Keys
                Dblayer.InsertZuwProjektRKVIDS(m_ds, rkvid, m_ProjektID, 0, 0, DRARALIOSecurityProvider.CurrentUser.ID)
            Next
            Loaddaten()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucZuweisungRKVIDs), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub
    Private Sub dgZuweisungen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellContentClick
        Try
            ' The header row and the row header column give index -1 and are ignored; only the
            ' delete column acts.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgZuweisungen.Columns(e.ColumnIndex).Name = "colDelete" Then
                If MsgBox("Wollen Sie die Zuweisung wirklich löschen? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    ' The row's RKV-ID together with m_ProjektID names the assignment to delete.
                    Dblayer.DeleteZuwProjektRKVIDS(m_ds, dgZuweisungen.Rows(e.RowIndex).Cells("colRKVID").Value.ToString, m_ProjektID)
                    Loaddaten()
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ucZuweisungRKVIDs), "Fehler " & ex.Message, ex)
        End Try
    End Sub
End Class
