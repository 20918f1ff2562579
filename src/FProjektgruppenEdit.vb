' Maintains the list of project groups in t_baup_projektgruppen through a grid. On load, the grid
' columns are built first and then the table is queried and bound, so the shared table m_dt always
' mirrors the grid. Renames are collected in m_dt and written back on save, while adding and
' deleting go straight to the database and then reload m_dt. Every statement runs through the data
' source passed to the constructor.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.TORTERIODataSource
Imports TORTERIO.LogHandler
Imports TORTERIO.BLL.FMCommon


Public Class FProjektgruppenEdit
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable

    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        InitializeComponent()
        Me.m_ds = ds
        ' Since columns are not generated, the grid shows only the columns added in LoadStruktur.
        dgProjektgrp.AutoGenerateColumns = False

    End Sub

    Private Sub fProjektgruppenEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Columns must exist before LoadDaten binds the table, or the grid would show no
            ' fields.
            LoadStruktur()
            LoadDaten()

        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadStruktur()
        Try
            AddTextboxColumnToDG(dgProjektgrp, "colProjektgruppenname", "Projektgruppenname",
                                 "Projektgruppenname", 150, 150, DataGridViewAutoSizeColumnsMode.Fill,
                                 False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            ' The delete handler reads the row's key from this column by the name colAutoid, so
            ' that name must stay unchanged.
            AddTextboxColumnToDG(dgProjektgrp, "colAutoid", "autoid",
                                 "autoid", 10, 10, DataGridViewAutoSizeColumnsMode.None,
                                 True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            ' The click handler recognizes delete clicks only by the column name colDelete.
            AddDeleteColumnToDG(dgProjektgrp)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            Dim sql As String

            sql = "select * from t_baup_projektgruppen order by projektgruppenname"

            ' Each call replaces m_dt with a fresh table, which drops any unsaved renames held in
            ' the old one.
            m_dt = m_ds.RunQuery(sql)

            dgProjektgrp.DataSource = m_dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgProjektgrp_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgProjektgrp.CellContentClick
        Try
            ' Header cells report index -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgProjektgrp.Columns(e.ColumnIndex).Name = "colDelete" Then

                    If MsgBox("Wollen Sie die Projekgruppe wirklich löschen?", MsgBoxStyle.Question Or vbYesNo) = MsgBoxResult.Yes Then
                        ' A group is deleted only if no assignment row refers to it. For example,
                        ' if group 5 has one row in t_baup_projektgruppen_zuw, a message is shown
                        ' and nothing is deleted.
                        Dim sql As String = "select * from t_baup_projektgruppen_zuw where projektgruppenid=" & dgProjektgrp.Rows(e.RowIndex).Cells("colAutoid").Value
                        Dim dt As DataTable = m_ds.RunQuery(sql)
                        If dt.Rows.Count = 0 Then

                            Dim sqlDel As String = "delete from t_baup_projektgruppen where autoid=" & dgProjektgrp.Rows(e.RowIndex).Cells("colAutoid").Value
                            m_ds.ExcecuteNonQuery(sqlDel)
                            MsgBox("Löschen erfolgreich ", MsgBoxStyle.Information)
                        Else
                            MsgBox("Es gibt noch eine Zuweisung " & vbNewLine & "Daten können nicht gelöscht werden", MsgBoxStyle.Information)
                        End If
                        ' The reload runs after both a deletion and a refusal.
                        Call LoadDaten()
                    End If

                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler" & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgProjektgrp_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgProjektgrp.CellValueChanged
        ' Saving stays enabled after any cell edit until Speichern succeeds.
        cmdSave.Enabled = True
    End Sub
    Private Sub Speichern()
        Try
            For Each dr As DataRow In m_dt.Rows
                ' Only edited existing rows are written; each name has its single quotes doubled,
                ' so O'Neil is sent as O''Neil.
                If dr.RowState = DataRowState.Modified Then
                    Dim sql As String
                    sql = "update T_BAUP_PROJEKTGRUPPEN set projektgruppenname='" & dr("projektgruppenname").ToString().Replace("'", "''") & "' where autoid=" & dr("autoid")
                    m_ds.ExcecuteNonQuery(sql)
                End If
            Next
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            cmdSave.Enabled = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler beim Speichern " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Call Speichern()

    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            ' An empty text box does nothing and shows no message.
            If tbKurz.Text <> String.Empty Then

                Dim sql As String = "insert into T_BAUP_PROJEKTGRUPPEN(projektgruppenname) values('" & tbKurz.Text.Replace("'", "''") & "')"
                m_ds.ExcecuteNonQuery(sql)
                tbKurz.Text = ""
                ' Reloading shows the new group together with the autoid that the database
                ' assigned.
                Call LoadDaten()

            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FProjektgruppenEdit), "Fehler beim Hinzufügen einer Projektgruppe " & ex.Message, ex)
        End Try
    End Sub

End Class
