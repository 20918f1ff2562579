''' <summary>
''' Shows a dialog that lets the user pick one active user from a grid, or pick none, and leaves the
''' result in m_UserID for the caller to read after the form closes. The constructor builds the grid
''' columns by hand, loads users with Status '10' through the data source and shows them unfiltered.
''' Typing in the filter box or clicking the filter picture narrows the grid through a DataView over
''' the loaded table, and a resource placeholder text counts as no filter.
''' </summary>
Public Class UserAuswahl


    Dim m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    Dim m_dt As DataTable

    ''' <summary>
    ''' -1 means no user was chosen; it stays -1 when the form is closed with cmdClose or the
    ''' no-selection button.
    ''' </summary>
    Public m_UserID As Integer = -1

    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource)
        MyBase.New()
        InitializeComponent()
        m_ds = ds
        dgUser.AutoGenerateColumns = False
        LoadStruktur()
        LoadDG()

    End Sub

    ''' <summary>
    ''' The third argument of each call matches a column alias of the query in LoadDG.
    ''' </summary>
    Private Sub LoadStruktur()
        Try
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgUser, "colUserID", "UserID", "UserID", 10, 150, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, False, "")
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgUser, "colUser", "User", "Benutzer", 10, 150, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True)
            dgUser.Columns("colUser").MinimumWidth = 80
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgUser, "colName", "Name", "Name", 10, 50, Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill, True, True)
            TORTERIO.BLL.FMCommon.AddLinkColumnToDG(dgUser, "colAuswahl", "Auswahl", "auswahl", 80, Windows.Forms.DataGridViewAutoSizeColumnsMode.None, True, True)


        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadDG()
        Try

            ' The literal 'Auswahl' gives each row the text shown in the link column.
            Dim strQry As String = "select Id As UserID, [User] As Benutzer, Name, 'Auswahl' as auswahl from ixUser Where Status = '10' order by UserID"

            m_dt = m_ds.RunQuery(strQry)

            dgUser.DataSource = m_dt
            ' With no filter, FillList binds the whole table and shows its row count.
            FillList()
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(UserAuswahl), "Fehler beim Laden der Tabelle", ex)
        End Try
    End Sub

    Private Sub FillList(Optional ByVal Filter As String = "", Optional CompareLike As Boolean = True)

        Try

            Dim strQry As String = ""
            ' The placeholder text is handled like an empty filter.
            If Filter <> String.Empty AndAlso Filter <> My.Resources.strFilterBox Then
                ' Doubling single quotes keeps the user text inside the quoted RowFilter literal.
                Dim safeFilter As String = Filter.Replace("'", "''")
                For Each dtCol As DataColumn In m_dt.Columns
                    If dtCol.DataType.FullName = GetType(String).FullName Then
                        If CompareLike Then strQry &= dtCol.ColumnName & " Like '*" & safeFilter & "*' OR " Else strQry &= dtCol.ColumnName & "='" & safeFilter & "' OR "
                    ElseIf IsNumeric(Filter) AndAlso dtCol.DataType IsNot GetType(Date) Then
                        ' A decimal comma becomes a dot and outer dots are trimmed, so "1,5"
                        ' becomes "1.5" and "12." becomes "12".
                        Dim FilterNum As String = Filter.Replace(",", ".").TrimEnd(".").TrimStart(".")
                        ' Numeric columns are compared when at most one dot remains after
                        ' trimming, so a whole number such as an ID is compared too.
                        If CharCount(FilterNum, ".") <= 1 Then strQry &= dtCol.ColumnName & "=" & FilterNum & " OR "
                    End If
                Next
                ' Drops the trailing "OR " (three characters) left by the last added condition.
                strQry = strQry.Substring(0, strQry.Length - 3)
            End If

            If strQry <> String.Empty AndAlso Not m_dt Is Nothing Then

                ' Filtering through a view leaves m_dt itself unfiltered, so binding m_dt again
                ' restores all rows.
                Dim view As New DataView(m_dt, strQry, "", DataViewRowState.CurrentRows)
                lblFilter.Text = "Anzahl: " & view.Count
                dgUser.DataSource = view
            ElseIf strQry = String.Empty Or Filter = My.Resources.strFilterBox Then
                dgUser.DataSource = m_dt
                lblFilter.Text = "Anzahl: " & m_dt.Rows.Count
            Else
                lblFilter.Text = "keine Daten gefunden!"
            End If

        Catch ex As Exception
            MsgBox("Fehler in der Funktion FillList: " & ex.Message)
        End Try


    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()

    End Sub


    Private Sub dgUser_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgUser.CellContentClick
        Try
            ' Header clicks have RowIndex -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgUser.Columns(e.ColumnIndex).Name = "colAuswahl" Then
                ' The ID is read from the grid row, so it is correct while the grid is bound to a
                ' filtered view.
                m_UserID = CInt(dgUser.Rows(e.RowIndex).Cells("colUserID").Value)
                Me.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' Setting the placeholder in the Leave handler raises TextChanged; returning here keeps it
        ' from being used as a filter.
        If txtFilter.Text = My.Resources.strFilterBox Then
            Exit Sub
        Else
            txtFilter.ForeColor = Color.Black
            FillList(txtFilter.Text)
        End If
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            ' Clearing the text raises TextChanged with an empty string, which rebinds the full
            ' table.
            txtFilter.Text = ""

        Else
            txtFilter.ForeColor = CType(IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray), Color)
        End If
    End Sub

    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White
        If txtFilter.Text.Length = 0 Then txtFilter.Text = My.Resources.strFilterBox
    End Sub

    Private Sub picFilter_Click(sender As Object, e As EventArgs) Handles picFilter.Click
        FillList(txtFilter.Text)
    End Sub

    ''' <summary>
    ''' Counts how often the one-character Match occurs, for example 1 for "1.5" and "."; an empty
    ''' Str returns 0.
    ''' </summary>
    Private Function CharCount(ByVal Str As String, ByVal Match As String) As Integer
        Dim i, K As Integer

        If Str <> String.Empty Then

            K = 0

            For i = 0 To Str.Length - 1
                If Str.Substring(i, 1) = Match Then K = K + 1
            Next

            CharCount = K
        End If

    End Function

    Private Sub cmdKeineAuswahl_Click(sender As Object, e As EventArgs) Handles cmdKeineAuswahl.Click
        ' Resets any selection so the caller sees -1.
        m_UserID = -1
        Me.Close()

    End Sub

End Class
