' Lets the user pick one contact person from a grid listing contacts next to their company name,
' and leaves the picked AutoID in m_AnspID, which stays -1 when the form closes without a pick.
' The constructor builds the grid columns, loads the query result into m_dt and shows it through
' FillList. Typing in the filter box or clicking the filter picture reruns FillList, which puts a
' filtered DataView over m_dt into the grid. The filter box shows a placeholder text from the
' resources while empty, and that placeholder counts as no filter.
Option Explicit On
Option Strict Off
Imports TORTERIO.XMLStructure
Public Class AnsprechpersonAuswahl
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable
    ''' <summary>
    ''' Read by the caller after the form has closed; -1 means no contact person was chosen.
    ''' </summary>
    Public m_AnspID As Integer = -1

    Public Sub New(ds As TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.m_ds = ds
        ' Only the columns added in LoadStruktur are shown, so their fourth arguments must match
        ' the column names returned by the query in LoadDG.
        dgAnsp.AutoGenerateColumns = False
        ' The columns must exist before LoadDG sets the data source.
        LoadStruktur()
        LoadDG()
    End Sub

    Private Sub LoadStruktur()
        Try

            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsp, "colAnspID", "AnspID", "AutoID", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, False)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsp, "colFirmenID", "FirmenID", "FirmenID", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, False)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsp, "colFirma", "Firma", "firma", 10, 180, DataGridViewAutoSizeColumnsMode.None, True, True)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgAnsp, "colAnsprechperson", "Ansprechperson", "Ansprechperson", 80, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True)
            TORTERIO.BLL.FMCommon.AddLinkColumnToDG(dgAnsp, "colAuswahl", "Auswahl", "auswahl", 80, DataGridViewAutoSizeColumnsMode.None, True, True)


        Catch ex As Exception
            MsgBox("Fehler beim Laden der Struktur" & vbCrLf & ex.Message)
        End Try
    End Sub


    Private Sub LoadDG()
        Try
            ' The constant 'Auswahl' column gives every row the text for the link column, and the
            ' left join keeps contacts whose FirmenID matches no company.
            Dim Sql As String = "Select ansp.AutoID, ansp.FirmenID, firma.firma, ansp.Ansprechperson, 'Auswahl' As auswahl From T_FIRMENVERWALTUNG_ANSPRECHPARTNER ansp" & vbCrLf &
                                "                                    left join T_FIRMENVERWALTUNG firma on ansp.FirmenID = firma.AutoId"
            m_dt = m_ds.RunQuery(Sql)
            dgAnsp.DataSource = m_dt
            FillList()

        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(UserAuswahl), "Fehler beim Laden der Tabelle", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Builds one clause per usable column and joins them with OR, so a row is shown when any
    ''' column matches; CompareLike picks a substring Like match over an exact one.
    ''' </summary>
    Private Sub FillList(Optional Filter As String = "", Optional CompareLike As Boolean = True)
        Dim Suchfilter As String

        Try
            Suchfilter = ""

            If Filter <> String.Empty AndAlso Filter <> My.Resources.strFilterBox Then
                ' Doubling single quotes keeps the user text inside the quoted literal of the
                ' filter expression.
                Dim FilterText As String = Filter.Replace("'", "''")
                For Each dc As DataColumn In m_dt.Columns

                    'Wenn es sich um eine Textspalte handelt
                    If dc.DataType.FullName = GetType(String).FullName Then

                        If CompareLike = True Then
                            Suchfilter = Suchfilter & dc.ColumnName & " Like '*" & FilterText & "*' OR "
                        Else
                            Suchfilter = Suchfilter & dc.ColumnName & "='" & FilterText & "' OR "
                        End If
                    Else
                        If IsNumeric(Filter) = True Then
                            If dc.DataType IsNot GetType(Date) Then
                                Dim strSuche As String
                                ' A numeric clause is added when at most one decimal point
                                ' remains, e.g. "1,5" gives "AutoID=1.5" and "12" gives "AutoID=12".
                                strSuche = Filter.Replace(",", ".").TrimEnd(".").TrimStart(".")
                                If CharCount(strSuche, ".") <= 1 Then
                                    Suchfilter = Suchfilter & dc.ColumnName & "=" & strSuche & " OR "
                                End If
                            End If
                        End If
                    End If
                Next
                ' Drops the trailing "OR " of the last clause, e.g. with text columns firma and
                ' Ansprechperson, "Mei" gives "firma Like '*Mei*' OR Ansprechperson Like '*Mei*'
                ' ".
                Suchfilter = Suchfilter.Substring(0, Suchfilter.Length - 3)
            End If

            If Suchfilter <> String.Empty AndAlso Not m_dt Is Nothing Then

                Dim dvVw As DataView

                dvVw = New DataView(m_dt, Suchfilter, "", DataViewRowState.CurrentRows)
                lblFilter.Text = "Anzahl: " & dvVw.Count
                dgAnsp.DataSource = dvVw

            ElseIf Suchfilter = String.Empty Or Filter = My.Resources.strFilterBox Then
                dgAnsp.DataSource = m_dt
                lblFilter.Text = "Anzahl: " & m_dt.Rows.Count
            Else
                lblFilter.Text = "keine Daten gefunden!"
            End If

        Catch ex As Exception
            MsgBox("Fehler in der Funktion FillList" & vbCrLf & ex.Message)

        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub dgAnsp_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAnsp.CellContentClick
        Try
            ' A header click has RowIndex -1 and is ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgAnsp.Columns(e.ColumnIndex).Name = "colAuswahl" Then
                    ' Under Option Strict Off, the cell value is converted to Integer at run time,
                    ' and any failure is swallowed by the empty Catch.
                    m_AnspID = dgAnsp.Rows(e.RowIndex).Cells("colAnspID").Value
                    Me.Close()
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' txtFilter_Leave writes the placeholder into the box, which raises this event, and the
        ' check keeps that text from being used as a search.
        If txtFilter.Text <> My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Black
            FillList(txtFilter.Text, True)
        End If
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            ' Emptying the box raises TextChanged with an empty filter, which shows the full table
            ' again.
            txtFilter.Text = ""    'Text zu Beginn leeren
        Else
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If
    End Sub

    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White

        If txtFilter.Text.Length = 0 Then
            txtFilter.Text = My.Resources.strFilterBox
        End If
    End Sub

    Private Sub picFilter_Click(sender As Object, e As EventArgs) Handles picFilter.Click
        FillList(txtFilter.Text, True)
    End Sub

    ''' <summary>
    ''' Counts the single characters equal to Match, e.g. "1.5" with "." gives 1. An empty Str
    ''' reaches End Function and returns the Integer default 0.
    ''' </summary>
    Private Function CharCount(Str As String, Match As String) As Integer
        If Str <> String.Empty Then
            Dim icount As Integer = 0
            For n As Integer = 0 To Str.Length - 1
                If Str.Substring(n, 1) = Match Then icount += 1
            Next

            Return icount
        End If
    End Function

    Private Sub cmdKeineAuswahl_Click(sender As Object, e As EventArgs) Handles cmdKeineAuswahl.Click
        ' Closing with -1 tells the caller that no contact person was chosen.
        m_AnspID = -1
        Me.Close()
    End Sub
End Class
