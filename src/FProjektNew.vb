' Creates a project from the entered number: an empty or already stored number is rejected,
' otherwise the project row is inserted, followed by two SAP project definitions prefixed "LH."
' and "UH.", and the dialog closes.
Imports TORTERIO.XMLStructure

Public Class FProjektNew

    ''' <summary>
    ''' Data source given by the caller, through which every query and insert of the dialog runs.
    ''' </summary>
    Private m_ds As TORTERIODataSource

    Public Sub New(ds As TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            If tbProjektnr.Text <> String.Empty Then
                'prüfen, ob projekt bereits angelegt wurde
                Dim sql As String = "select projektnr from t_baup_projektdaten where projektnr='" + tbProjektnr.Text.Replace("'", "''") + "'"
                ' Quotes are doubled before embedding, so O'1 is sent as O''1; an empty result
                ' means the number is still free.
                If m_ds.RunQuery(sql).Rows.Count = 0 Then
                    sql = "insert into t_baup_projektdaten(projektnr) values('" + tbProjektnr.Text.Replace("'", "''") + "')"
                    m_ds.ExcecuteNonQuery(sql)
                    'SAP Projektdefinition eintragen
                    For Each sVal As String In {"LH", "UH"}
                        ' Each prefix gets its own manager, so number 4711 yields LH.4711 and
                        ' UH.4711; rows inserted before an exception stay.
                        Dim up As New TORTERIO.BLL.InsertUpateManager(m_ds, "T_BAUP_SAP_PROJEKTE")
                        up.AddDataParameter("Projektdefinition", sVal + "." + tbProjektnr.Text)
                        up.PerformInsert()
                    Next

                    MsgBox("Projekt angelegt", vbInformation)
                    Me.Close()
                Else
                    MsgBox("Projektnummer bereits vorhanden." + vbCrLf + "Bitte geben Sie eine andere Projektnr. ein", vbInformation)
                End If
            Else
                MsgBox("Projektnr. muss ausgefüllt sein", vbInformation)
            End If


        Catch ex As Exception
            ' A failure is shown and the dialog stays open.
            TORTERIO.LogHandler.ShowError(GetType(FProjektNew), "Fehler beim Anlegen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Cancelling leaves the number field empty.
        Me.tbProjektnr.Text = ""
        Me.Close()
    End Sub
End Class
