' Lets the user manage the groups of one project and, for the selected group, its assigned firms,
' users, contact persons, plans and mask controls, and it shows a QR code for the project. The
' constructor adds the grid columns, binds the groups, selects the first group and fills the
' detail grids; after that, each change of group selection in dgZuweisungen reloads them. All
' per-group work rests on SelectedGroupUid, which has a value only while exactly one group row is
' selected. Each assignment type is stored as one semicolon-separated ID string per group, and
' SetAssignValue rebuilds that string from a detail grid's rows plus any new IDs. Both the add
' buttons and the delete columns go through SetAssignValue before the grid is reloaded.
Imports TORTERIO
Imports TORTERIO.BLL

Public Class ucProjektZuweisung
    ''' <summary>
    ''' Data source handed to every BLL call in this control; it is set once in the constructor.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    ''' <summary>
    ''' Project whose groups and assignments are shown; every load and save is scoped to it.
    ''' </summary>
    Private m_ProjektID As Integer

    ''' <summary>
    ''' Nothing unless exactly one group row is selected, so zero or several selected rows both
    ''' count as no group; the value comes from the hidden colGroupUID cell.
    ''' </summary>
    Private ReadOnly Property SelectedGroupUid As Guid?
        Get
            Dim selGroupUid As Guid? = Nothing
            ' The ?. lets the property run before the grid exists; a Nothing count fails the
            ' comparison, so the result stays Nothing.
            If dgZuweisungen?.SelectedRows.Count = 1 Then
                selGroupUid = dgZuweisungen.SelectedRows(0).Cells("colGroupUID").Value
            End If
            Return selGroupUid
        End Get
    End Property

    ''' <summary>
    ''' Loading order matters: columns come first, then the groups, then a selected group, and only
    ''' then the detail grids, which read SelectedGroupUid.
    ''' </summary>
    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgAnsprechpartner.AutoGenerateColumns = False
        ' With AutoGenerateColumns off, only the columns added by the LoadStruktur methods are
        ' shown; binding would otherwise add a column for every field of the data source.
        dgFirmen.AutoGenerateColumns = False
        dgPlaene.AutoGenerateColumns = False
        dgUser.AutoGenerateColumns = False
        dgZuweisungen.AutoGenerateColumns = False


        m_ds = ds
        m_ProjektID = ProjektID

        LoadStruktur()
        LoadStrukturFirmen()
        LoadStrukturUser()

        ' The first group is selected explicitly so the detail loaders below find a
        ' SelectedGroupUid; with no groups they leave their grids empty.
        LoadDatenGroups()
        dgZuweisungen.Refresh()
        If dgZuweisungen.Rows.Count > 0 Then
            dgZuweisungen.Rows(0).Selected = True
        End If

        LoadDatenFirmen()
        LoadDatenUser()

        LoadStrukturFMSProjekt()
        LoadDatenFMSProjekt()

        LoadStrukturAnsp()
        LoadDatenAnsp()

        ' Runs even without groups, and then passes Nothing as the group.
        LoadDatenMask()

        ' The QR code depends only on the project, not on the group.
        LoadDatenQrCode()


    End Sub

    ''' <summary>
    ''' colGroupUID is the column that SelectedGroupUid and the rename handler read, and colName is
    ''' the column whose edits are saved as the new group name.
    ''' </summary>
    Private Sub LoadStruktur()
        Try
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colGroupUID", "GROUP_UID", "GROUP_UID", 999999, 300, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colProjectID", "PROJECT_ID", "PROJECT_ID", 999999, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgZuweisungen, "colName", "Gruppe", "NAME", 999999, 100, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Struktur!", ex)
        End Try
    End Sub

    Private Sub LoadStrukturFirmen()
        Try
            FMCommon.AddTextboxColumnToDG(dgFirmen, "colFirmaName", "Firma", "Firma", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgFirmen, "colGewerk", "Gewerk", "Gewerk", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgFirmen, "colFirmaAdresse", "Adresse", "Adresse", 99999, 180, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgFirmen, "colFirmenID", "FirmenID", "FirmenID", 99999, 40, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' Adds the column that DeleteAssign looks up by the name colDelete; the same holds for
            ' the other detail grids.
            FMCommon.AddDeleteColumnToDG(dgFirmen)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Struktur!", ex)
        End Try
    End Sub

    Private Sub LoadStrukturUser()
        Try
            FMCommon.AddTextboxColumnToDG(dgUser, "colUserID", "UserID", "UserID", 99999, 140, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgUser, "colUser", "Benutzer", "User", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgUser, "colName", "Name", "Name", 99999, 160, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddDeleteColumnToDG(dgUser)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Struktur!", ex)
        End Try
    End Sub
    Private Sub LoadStrukturFMSProjekt()
        Try
            ' colFMSProjectID, bound to Id, is the column SetAssignValue reads to build the stored
            ' plan list.
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectID", "ProjektID", "Id", 99999, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectLIEG", "Liegenschaft", "LIEGID", 99999, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectLiegName", "Wirtschaftskörper", "Wirtschaftskoerper", 99999, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectName", "Name", "Name", 99999, 140, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectDWF", "DWF", "DWF", 99999, 140, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgPlaene, "colFMSProjectRKVKey", "RKV-Key", "RKV_KEY", 99999, 140, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddDeleteColumnToDG(dgPlaene)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Struktur!", ex)
        End Try
    End Sub

    Private Sub LoadStrukturAnsp()
        Try
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colFirma", "Firma", "Firma", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colGewerk", "Gewerk", "Gewerk", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colAnsprechperson", "Ansprechperson", "Ansprechperson", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colEmail", "Email", "Email", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colTelefon", "Telefon", "Telefon", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colMobil", "Mobil", "Mobil", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' colAnspID supplies the IDs that SetAssignValue joins when contact persons are saved
            ' or removed.
            FMCommon.AddTextboxColumnToDG(dgAnsprechpartner, "colAnspID", "AnspID", "AnspID", 99999, 80, DataGridViewAutoSizeColumnsMode.Fill, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddDeleteColumnToDG(dgAnsprechpartner)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Struktur!", ex)
        End Try
    End Sub

    Private Sub LoadDatenGroups()
        Try
            ' The grid is cleared first, so if the load throws, it stays empty rather than showing
            ' another project's or group's rows; every loader below does the same.
            dgZuweisungen.DataSource = Nothing
            dgZuweisungen.DataSource = FMProjektLayer.GetAllProjectGroups(m_ds, m_ProjektID)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Gruppen Daten!", ex)
        End Try
    End Sub

    Private Sub LoadDatenFirmen()
        Try
            dgFirmen.DataSource = Nothing
            ' Without a single selected group the firm grid stays empty.
            If SelectedGroupUid.HasValue Then
                dgFirmen.DataSource = FMProjektDigitaleBaustelle.GetProjektFirmen(m_ds, m_ProjektID, SelectedGroupUid.Value)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Firmen Daten!", ex)
        End Try
    End Sub

    Private Sub LoadDatenUser()
        Try
            dgUser.DataSource = Nothing
            If SelectedGroupUid.HasValue Then
                dgUser.DataSource = FMProjektDigitaleBaustelle.GetProjektUser(m_ds, m_ProjektID, SelectedGroupUid.Value)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der User Daten!", ex)
        End Try
    End Sub
    Private Sub LoadDatenAnsp()
        Try
            dgAnsprechpartner.DataSource = Nothing
            If SelectedGroupUid.HasValue Then
                dgAnsprechpartner.DataSource = FMProjektDigitaleBaustelle.GetProjektAnsprechpersonen(m_ds, m_ProjektID, SelectedGroupUid.Value)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Ansprechpartner Daten!", ex)
        End Try
    End Sub
    Private Sub LoadDatenFMSProjekt()
        Try
            dgPlaene.DataSource = Nothing
            If SelectedGroupUid.HasValue Then
                ' The plan grid is filled like the others and is read back through
                ' colFMSProjectID.
                dgPlaene.DataSource = FMProjektDigitaleBaustelle.GetProjektPlane(m_ds, m_ProjektID, SelectedGroupUid.Value)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der User Daten!", ex)
        End Try
    End Sub
    Private Sub LoadDatenMask()
        Try
            ' Unlike the grid loaders, this does not check HasValue and passes the nullable group
            ' through as it is.
            tbMaskControl.Text = FMProjektDigitaleBaustelle.GetMaskControls(m_ds, m_ProjektID, SelectedGroupUid)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Laden der Masken Daten!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the link from the configured web address and the project ID, then renders it; a blank
    ''' address leaves the picture empty.
    ''' </summary>
    Private Sub LoadDatenQrCode()
        Try
            pbQrCode.Image = Nothing
            Dim rkvViewWebUrl As String = FMWebLayer.GetRKVViewWebURL(m_ds).Trim()
            If rkvViewWebUrl = String.Empty Then
                Exit Sub
            End If
            ' A trailing slash is added only when missing, so an address with or without one
            ' yields the same link.
            If Not rkvViewWebUrl.EndsWith("/") Then
                rkvViewWebUrl = rkvViewWebUrl & "/"
            End If
            ' For project 42, a base ending in view becomes
            ' view/#/Projektmanagement/Uebersicht/?projectId=42.
            Dim link As String = rkvViewWebUrl & "#/Projektmanagement/Uebersicht/?projectId=" & m_ProjektID
            pbQrCode.Image = QRCode.QRCode.GetQRCode(link, -1, QRCode.QRCode.BorderSize.Medium)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim QR-Code generieren.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all four delete columns: it removes the clicked row, then saves the remaining IDs
    ''' of that grid under the given assignment type.
    ''' </summary>
    Private Sub DeleteAssign(assignTyp As BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes, colIndex As Integer, rowIndex As Integer, dg As DataGridView, valCol As String, Optional colDelete As String = "colDelete")
        Try
            ' Only clicks in the delete column on a data row count; header clicks have rowIndex -1
            ' and other columns are ignored.
            If colIndex = dg.Columns(colDelete).Index AndAlso rowIndex >= 0 Then
                If SelectedGroupUid.HasValue Then
                    ' The row must be removed before SetAssignValue runs, because that method
                    ' rebuilds the stored list from the rows that remain. Removing it afterwards
                    ' would save the deleted ID again. The bound row is deleted, as RemoveAt does on
                    ' .NET; Mono's RemoveAt drops only the grid's last row.
                    DirectCast(dg.Rows(rowIndex).DataBoundItem, DataRowView).Delete()
                    ' An empty additionalValue makes SetAssignValue store just the rows that
                    ' remain, for example 3;7 after 9 is removed from 3;7;9.
                    SetAssignValue(assignTyp, dg, valCol, String.Empty)
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Entfernen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each grid passes its own assignment type and the column that holds the stored IDs.
    ''' </summary>
    Private Sub dgFirmen_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFirmen.CellContentClick
        DeleteAssign(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.Firmen, e.ColumnIndex, e.RowIndex, dgFirmen, "colFirmenID", "colDelete")
    End Sub

    Private Sub dgUser_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgUser.CellContentClick
        DeleteAssign(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.User, e.ColumnIndex, e.RowIndex, dgUser, "colUserID", "colDelete")
    End Sub

    Private Sub dgPlaene_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgPlaene.CellContentClick
        DeleteAssign(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.FMSProject, e.ColumnIndex, e.RowIndex, dgPlaene, "colFMSProjectID", "colDelete")
    End Sub

    Private Sub dgAnsprechpartner_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAnsprechpartner.CellContentClick
        DeleteAssign(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.Ansp, e.ColumnIndex, e.RowIndex, dgAnsprechpartner, "colAnspID", "colDelete")
    End Sub

    ''' <summary>
    ''' Joins the valCol value of every row in dg with semicolons and appends additionalValue, which
    ''' may itself hold several IDs. The result replaces the stored value for the selected group and
    ''' type. Rows 3 and 7 with additionalValue 12 give 3;7;12, and an empty grid with 12 gives 12.
    ''' </summary>
    Private Sub SetAssignValue(assignTyp As BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes, dg As DataGridView, valCol As String, additionalValue As String)
        If SelectedGroupUid.HasValue Then
            Dim val As String = String.Empty
            ' Every row needs a value in valCol, since ToString is called on it.
            For Each dr As DataGridViewRow In dg.Rows
                val = val & dr.Cells(valCol).Value.ToString & ";"
            Next
            ' TrimEnd removes every trailing semicolon, so 3;7; becomes 3;7.
            If val.EndsWith(";") Then val = val.TrimEnd(";"c)
            If Not String.IsNullOrWhiteSpace(additionalValue) Then
                ' The separator is added only when earlier IDs exist, so an empty grid does not
                ' produce a leading semicolon.
                If Not String.IsNullOrWhiteSpace(val) Then val = val & ";"
                val = val & additionalValue
                If val.EndsWith(";") Then val = val.TrimEnd(";"c)
            End If
            ' An ID that is already in the grid is appended again, because no check for duplicates
            ' is made.
            BLL.FMProjektDigitaleBaustelle.SetOrUpdateAssignValue(m_ds, m_ProjektID, SelectedGroupUid, assignTyp, val)
        End If
    End Sub

    ''' <summary>
    ''' Opens the firm picker and, on a choice, saves the current firm rows plus the new ID before
    ''' reloading the grid so that the new firm appears.
    ''' </summary>
    Private Sub cmdZuweisung_Click(sender As Object, e As EventArgs) Handles cmdZuweisung.Click
        Try
            If SelectedGroupUid.HasValue Then
                Using auswahl As New BLL.FDocFirmenAuswahl(m_ds)
                    auswahl.StartPosition = FormStartPosition.CenterParent
                    auswahl.ShowDialog()

                    ' -1 means the dialog closed without a firm; only IDs from 0 up are saved.
                    If auswahl.pFirmenID > -1 Then
                        SetAssignValue(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.Firmen, dgFirmen, "colFirmenID", auswahl.pFirmenID)
                        LoadDatenFirmen()
                    End If
                End Using
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Zuweisen der Firmen!", ex)
        End Try
    End Sub

    Private Sub btnUserZuw_Click(sender As Object, e As EventArgs) Handles btnUserZuw.Click
        Try
            If SelectedGroupUid.HasValue Then
                Using auswahl As New UserAuswahl(m_ds)
                    auswahl.StartPosition = FormStartPosition.CenterParent
                    auswahl.ShowDialog()

                    ' As with firms, only an ID above -1 is appended to the user list.
                    If auswahl.m_UserID > -1 Then
                        SetAssignValue(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.User, dgUser, "colUserID", auswahl.m_UserID)
                        LoadDatenUser()
                    End If
                End Using
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Zuweisen der User!", ex)
        End Try
    End Sub

    Private Sub btnAnspZuw_Click(sender As Object, e As EventArgs) Handles btnAnspZuw.Click
        Try
            ' Checks the selected row count directly; SetAssignValue checks SelectedGroupUid again
            ' and saves nothing if it is Nothing.
            If dgZuweisungen.SelectedRows.Count = 1 Then
                Using auswahl As New AnsprechpersonAuswahl(m_ds)
                    auswahl.StartPosition = FormStartPosition.CenterParent
                    auswahl.ShowDialog()
                    If auswahl.m_AnspID > -1 Then
                        SetAssignValue(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.Ansp, dgAnsprechpartner, "colAnspID", auswahl.m_AnspID)
                        LoadDatenAnsp()
                    End If
                End Using
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Zuweisen der Ansprechpartner!", ex)
        End Try
    End Sub

    Private Sub btnProjekteZuweisen_Click(sender As Object, e As EventArgs) Handles btnProjekteZuweisen.Click
        Try
            If SelectedGroupUid.HasValue Then
                ' OnSelectFiles returns the chosen IDs as one string, for example 8;9, so existing
                ' rows 5 and this string give 5;8;9.
                Dim val As Object
                val = Me.OnSelectFiles
                ' An empty result means no qualifying node was checked, and nothing is saved.
                If Not String.IsNullOrWhiteSpace(val) Then
                    SetAssignValue(BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.FMSProject, dgPlaene, "colFMSProjectID", val)
                    LoadDatenFMSProjekt()
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Zuweisen der Pläne!", ex)
        End Try
    End Sub

    Private Sub btnMCZuw_Click(sender As Object, e As EventArgs) Handles btnMCZuw.Click
        Try
            If SelectedGroupUid.HasValue Then
                ' The text box content is saved as typed and replaces the stored mask value; no
                ' list is rebuilt from a grid.
                BLL.FMProjektDigitaleBaustelle.SetOrUpdateAssignValue(m_ds, m_ProjektID, SelectedGroupUid, BLL.FMProjektDigitaleBaustelle.ProjektMgmtAssignTypes.Masken, tbMaskControl.Text)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Zuweisen der MaskControls!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both the menu item and the button; a new group is only saved after OK with a
    ''' non-blank name.
    ''' </summary>
    Private Sub GruppeHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GruppeHinzufügenToolStripMenuItem.Click, btnAddGroup.Click
        Try
            Using frm As New FAddGroup
                frm.StartPosition = FormStartPosition.CenterParent
                Dim result As DialogResult = frm.ShowDialog()

                If result = DialogResult.OK Then
                    If String.IsNullOrWhiteSpace(frm.m_GroupName) Then
                        MsgBox("Der Gruppenname darf nicht leer sein!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    ' Passes Guid.Empty where the rename handler passes the row's existing
                    ' GROUP_UID.
                    BLL.FMProjektDigitaleBaustelle.SetOrUpdateProjectGroup(m_ds, DRARALIOSecurityProvider.CurrentUser.ID, m_ProjektID, Guid.Empty, frm.m_GroupName)

                    LoadDatenGroups()
                End If
            End Using

        Catch ex As Exception
            LogHandler.ShowError(GetType(ucProjektZuweisung), "Fehler beim Anlegen einer Gruppe!", ex)
        End Try
    End Sub

    Private Sub DataGridViewCellValueChanged_GroupName(sender As Object, e As DataGridViewCellEventArgs) Handles dgZuweisungen.CellValueChanged
        ' Reacts only to edits of the name column on data rows; other columns and the header are
        ' ignored.
        If e.ColumnIndex = dgZuweisungen.Columns("colName").Index AndAlso e.RowIndex >= 0 Then
            Dim newGroupName As String = dgZuweisungen.Rows(e.RowIndex).Cells("colName").Value.ToString
            If String.IsNullOrWhiteSpace(newGroupName) Then
                MsgBox("Der Gruppenname darf nicht leer sein!", MsgBoxStyle.Exclamation)
                ' A blank name is rolled back to the row's original value and not saved.
                DirectCast(dgZuweisungen.Rows(e.RowIndex).DataBoundItem, DataRowView).Row.RejectChanges()
                Exit Sub
            End If
            ' After saving, the groups are loaded again so the grid matches the stored names: once
            ' the edit has ended, since rebinding the grid while it commits the cell commits again.
            BLL.FMProjektDigitaleBaustelle.SetOrUpdateProjectGroup(m_ds, DRARALIOSecurityProvider.CurrentUser.ID, m_ProjektID, dgZuweisungen.Rows(e.RowIndex).Cells("colGroupUID").Value, newGroupName)
            BeginInvoke(New MethodInvoker(AddressOf LoadDatenGroups))
        End If
    End Sub

    Private Sub dgZuweisungen_SelectionChanged(sender As Object, e As EventArgs) Handles dgZuweisungen.SelectionChanged
        ' The detail grids reload only when exactly one group is selected; an empty or multiple
        ' selection leaves them showing the previous group.
        If SelectedGroupUid.HasValue Then
            LoadDatenFirmen()
            LoadDatenUser()
            LoadDatenAnsp()
            LoadDatenFMSProjekt()
            LoadDatenMask()
            LoadDatenQrCode()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user check tree nodes in the drawing selection and returns the IDs of the checked
    ''' nodes with ClassId 4 or 10, joined by semicolons.
    ''' </summary>
    Private Function OnSelectFiles() As Object
        Dim result As New List(Of Integer)
        Dim AddedFiles As New List(Of String)

        Dim pmSelectedFolderNodes As List(Of TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode) = Nothing
        pmSelectedFolderNodes = New List(Of TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode)
        ' Runs before each check change and keeps pmSelectedFolderNodes in step with the nodes the
        ' user checks. It reads the cancel arguments from its first parameter, and for any other
        ' sender it does nothing.
        Dim onBeforeCheck = Sub(sender As Object, e As TreeViewEventArgs)
                                If (TypeOf (sender) Is TreeViewCancelEventArgs) Then
                                    Dim tvArgs As TreeViewCancelEventArgs = DirectCast(sender, TreeViewCancelEventArgs)
                                    ' Nodes of other types can never be checked.
                                    If (Not TypeOf (tvArgs.Node) Is TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode) Then
                                        tvArgs.Cancel = True
                                        Exit Sub
                                    End If
                                    ' Checked is still the old state here, so False means the node
                                    ' is being checked: nodes with an ID above 0 are recorded, and
                                    ' the rest are refused.
                                    If Not tvArgs.Node.Checked Then
                                        If DirectCast(tvArgs.Node, TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode).ID > 0 Then
                                            pmSelectedFolderNodes.Add(DirectCast(tvArgs.Node, TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode))
                                        Else
                                            tvArgs.Cancel = True
                                            Exit Sub
                                        End If
                                    Else
                                        ' Unchecking drops the node again, so checking and
                                        ' unchecking the same node leaves nothing behind.
                                        pmSelectedFolderNodes.Remove(DirectCast(tvArgs.Node, TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode))
                                    End If
                                End If
                            End Sub
        ' The callback fills pmSelectedFolderNodes while this call runs, and the list is read only
        ' after it returns.
        TORTERIO.PlugInLib.PlugInManager.Instance.SelectDrawingFiles(AddedFiles, False, onBeforeCheck)


        ' Ausgabe ID's
        If Not pmSelectedFolderNodes Is Nothing AndAlso pmSelectedFolderNodes.Count > 0 Then
            For Each selectedNode As TORTERIO.BLL.FmsTreeNodes.cFMSTreeNode In pmSelectedFolderNodes
                If selectedNode.ID > 0 Then
                    ' Only these two ClassId values are kept. For checked nodes 12 (ClassId 4), 15
                    ' (ClassId 7) and 20 (ClassId 10), the result holds 12 and 20.
                    If selectedNode.ClassId = 4 OrElse selectedNode.ClassId = 10 Then
                        result.Add(selectedNode.ID)
                    End If
                End If
            Next
        End If


        ' Returns 12;20 for the example above, or an empty string when no node qualifies.
        Return String.Join(Of Integer)(";", result)
    End Function


End Class
