' Lets the user pick a project structure element in three cascading combo boxes, then shows its
' descriptions, responsible person and grouping. Each level is built from the dot-separated
' PSP_Element_Identifikation values the data layer returns: the second segment fills cmbProjektnr,
' the third cmbID1 and the fourth cmbID2. Load fills the project list. A change in one combo
' reloads the next level and its description. Choosing an ID2 entry fetches the element's
' responsible person number and grouping. A person selector can replace the responsible person,
' whose personnel number is kept in the Tag of tbVerantwortlicher.
Imports TORTERIO
Public Class ucKostenDef
    ''' <summary>
    ''' Data source passed unchanged to every Dblayer, FMCommon and PersonSelector call made by this
    ''' control.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Must be set before the Load event, because LoadProjektnr reads it.
        m_ds = ds
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub ucKostenDef_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call LoadProjektnr()
    End Sub
    ''' <summary>
    ''' Fetches all identifiers and keeps each distinct second segment once, so "A.1234.05.10" and
    ''' "A.1234.07" both yield a single "1234" entry.
    ''' </summary>
    Private Sub LoadProjektnr()
        Dim dt As DataTable
        Try
            dt = Dblayer.GetAlleProjektnr(m_ds)
            Dim nrList As New List(Of String)
            Dim dtNew As DataTable
            ' Clone copies only the column schema, so dtNew starts empty but accepts rows with the
            ' same PSP_Element_Identifikation column.
            dtNew = dt.Clone
            For Each row As DataRow In dt.Rows
                Dim Struktur() As String
                ' An identifier with fewer than two segments makes Struktur(1) throw, which the
                ' Catch below logs, leaving the combo unbound.
                Struktur = row.Item("PSP_Element_Identifikation").ToString.Split("."c)
                If Not nrList.Contains(Struktur(1)) Then
                    Dim newRow As DataRow
                    newRow = dtNew.NewRow
                    newRow("PSP_Element_Identifikation") = Struktur(1)
                    dtNew.Rows.Add(newRow)
                    nrList.Add(CStr(newRow("PSP_Element_Identifikation")))
                End If

            Next
            Me.cmbProjektnr.ValueMember = "PSP_Element_Identifikation"
            ' ValueMember is set before binding the table so the combo knows which column supplies
            ' its values.
            Me.cmbProjektnr.DataSource = dtNew
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Befüllen der Combo(Projektnr)", ex)
        End Try
    End Sub
    Private Sub LoadID1Combo()

        Dim dt As DataTable
        Try
            ' Filters by whatever text is in the project combo, whether it was selected or typed.
            dt = Dblayer.GetAlleProjektID1(m_ds, Me.cmbProjektnr.Text)
            Dim nrList As New List(Of String)
            Dim dtNew As DataTable
            dtNew = dt.Clone
            For Each row As DataRow In dt.Rows
                Dim Struktur() As String
                Struktur = row.Item("PSP_Element_Identifikation").ToString.Split("."c)
                ' Takes the third segment, e.g. "05" from "A.1234.05.10", deduplicated through
                ' nrList as in LoadProjektnr.
                If Not nrList.Contains(Struktur(2)) Then
                    Dim newRow As DataRow
                    newRow = dtNew.NewRow
                    newRow("PSP_Element_Identifikation") = Struktur(2)
                    dtNew.Rows.Add(newRow)
                    nrList.Add(CStr(newRow("PSP_Element_Identifikation")))
                End If

            Next
            Me.cmbID1.ValueMember = "PSP_Element_Identifikation"
            Me.cmbID1.DisplayMember = "PSP_Element_Identifikation"
            ' With no matching rows, both ID1 and ID2 are unbound, so entries from an earlier
            ' project cannot remain visible.
            If dt.Rows.Count > 0 Then
                Me.cmbID1.DataSource = dtNew
            Else
                Me.cmbID1.DataSource = Nothing
                Me.cmbID2.DataSource = Nothing
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Befüllen der Combo(ID1)", ex)
        End Try
    End Sub

    Private Sub LoadID2Combo()

        Dim selectNr As String
        Dim dt As DataTable
        Try
            ' Builds the two-level prefix, e.g. "1234" and "05" give "1234.05", used as the filter
            ' for the fourth segment.
            selectNr = Me.cmbProjektnr.Text & "." & Me.cmbID1.Text
            dt = Dblayer.GetAlleProjektID1(m_ds, selectNr)
            Dim nrList As New List(Of String)
            Dim dtNew As DataTable
            dtNew = dt.Clone
            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    Dim Struktur() As String
                    Struktur = row.Item("PSP_Element_Identifikation").ToString.Split("."c)
                    ' Rows with at most three segments, such as the ID1 element "A.1234.05"
                    ' itself, have no fourth segment and are skipped.
                    If Struktur.Length > 3 Then
                        If Not nrList.Contains(Struktur(3)) Then
                            Dim newRow As DataRow
                            newRow = dtNew.NewRow
                            newRow("PSP_Element_Identifikation") = Struktur(3)
                            dtNew.Rows.Add(newRow)
                            nrList.Add(CStr(newRow("PSP_Element_Identifikation")))
                        End If
                    End If

                Next
                Me.cmbID2.ValueMember = "PSP_Element_Identifikation"
                Me.cmbID2.DisplayMember = "PSP_Element_Identifikation"
                If dt.Rows.Count > 0 Then
                    Me.cmbID2.DataSource = dtNew
                Else
                    Me.cmbID2.DataSource = Nothing
                End If
            Else
                Me.cmbID2.DataSource = Nothing
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Befüllen der Combo(ID1)", ex)
        End Try
    End Sub

    Private Sub LoadProjektnrBez()
        Try
            ' An empty project text skips the lookup and leaves the previous description in place.
            If Me.cmbProjektnr.Text <> String.Empty Then
                Me.tbProjektbez.Text = Dblayer.GetPsp_BezByProjektnr(m_ds, Me.cmbProjektnr.Text)
            End If

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Laden der Projektbezeichnung", ex)
        End Try
    End Sub

    Private Sub LoadID1Bez()
        Try
            ' Unlike LoadProjektnrBez, this looks up the description even when either combo is
            ' empty.
            Dim pspStr As String = Me.cmbProjektnr.Text & "." & Me.cmbID1.Text

            Me.tbID1Bez.Text = Dblayer.GetPsp_BezByProjektnr(m_ds, pspStr)

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Laden der Projektbezeichnung", ex)
        End Try
    End Sub

    Private Sub LoadID2Bez()
        Try
            ' Full three-level path, e.g. "1234.05.10", used for both the description and the
            ' detail lookup.
            Dim pspStr As String = Me.cmbProjektnr.Text & "." & Me.cmbID1.Text & "." & Me.cmbID2.Text

            Me.tbID2Bez.Text = Dblayer.GetPsp_BezByProjektnr(m_ds, pspStr)

            Dim dt As DataTable
            dt = Dblayer.GetDatenByProjektnr(m_ds, pspStr)
            If dt.Rows.Count > 0 Then
                ' Only the first matching row supplies the responsible person and grouping.
                Dim pnr As String = dt.Rows(0)("veranw_pnr").ToString
                ' A 7-character number "1234567" becomes "01234567" and then "0123456". An
                ' 8-character "12345678" becomes "1234567". Any other length stays unchanged.
                If pnr.Length = 7 Then
                    pnr = "0" & pnr
                    pnr = Strings.Left(pnr, 7)
                Else
                    If pnr.Length = 8 Then
                        pnr = Strings.Left(pnr, 7)
                    End If
                End If
                ' The Tag keeps the raw personnel number, while the Text shows the ident resolved
                ' from it. cmdIpaSelect_Click reads this Tag.
                Me.tbVerantwortlicher.Tag = pnr
                Me.tbVerantwortlicher.Text = TORTERIO.BLL.FMCommon.GetIdentFromPNR(m_ds, pnr)
                Me.tbGruppierung.Text = dt.Rows(0)("gruppierung").ToString
            Else
                ' Without detail data the person and grouping fields are cleared, so values from a
                ' previous ID2 selection do not linger.
                Me.tbVerantwortlicher.Text = ""
                Me.tbVerantwortlicher.Tag = ""
                Me.tbGruppierung.Text = ""
            End If

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Laden der Projektbezeichnung", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the ID1 level first, then the project description. Rebinding cmbID1 can in turn
    ''' raise its own handlers and reload ID2.
    ''' </summary>
    Private Sub cmbProjektnr_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbProjektnr.SelectedValueChanged
        Try
            Call LoadID1Combo()
            Call LoadProjektnrBez()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Wechseln der Combo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Typing reloads only the ID1 list. The project description is refreshed only on a value
    ''' change.
    ''' </summary>
    Private Sub cmbProjektnr_TextChanged(sender As Object, e As EventArgs) Handles cmbProjektnr.TextChanged
        Try
            Call LoadID1Combo()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Eingabe in die Combo", ex)
        End Try

    End Sub

    Private Sub cmbID1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbID1.SelectedIndexChanged
        Try
            ' Refreshes the ID2 list before the ID1 description, mirroring the project combo
            ' handler.
            Call LoadID2Combo()
            Call LoadID1Bez()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Wechseln der Combo", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Typed ID1 text reloads the ID2 list without touching the ID1 description.
    ''' </summary>
    Private Sub cmbID1_TextChanged(sender As Object, e As EventArgs) Handles cmbID1.TextChanged
        Try
            Call LoadID2Combo()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler bei der Eingabe in die Combo", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only an ID2 selection loads the responsible person and grouping.
    ''' </summary>
    Private Sub cmbID2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbID2.SelectedIndexChanged
        Try
            Call LoadID2Bez()
        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Wechseln der Combo", ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

    End Sub

    Private Sub cmdAdd2_Click(sender As Object, e As EventArgs) Handles cmdAdd2.Click
    End Sub

    Private Sub cmdIpaSelect_Click(sender As Object, e As EventArgs) Handles cmdIpaSelect.Click
        Dim selector As TORTERIO.BLL.Persons.PersonSelector
        Try
            ' The current personnel number in the Tag is passed in as the selector's starting
            ' value.
            selector = New TORTERIO.BLL.Persons.PersonSelector(CStr(Me.tbVerantwortlicher.Tag), TORTERIO.BLL.Persons.PersonSelector.Berechtigung.Berechtigung_Projekt, Me.m_ds,
                                                            TORTERIO.BLL.Persons.PersonSelector.FormContent.PersonCollection,
                                                            TORTERIO.BLL.Persons.PersonSelector.FormInitialState.List,
                                                            TORTERIO.BLL.Persons.PersonSelector.ExternalActions.CustomButton,
                                                            Nothing)
            selector.ShowSelector(Nothing)

            ' Semicolons are stripped from the selector's PNR text before it is stored back in the
            ' Tag. The displayed names replace the Text.
            Me.tbVerantwortlicher.Tag = selector.PNRs.ToString.Replace(";", "")

            Me.tbVerantwortlicher.Text = selector.Names

        Catch ex As Exception
            LogHandler.LogError(GetType(ucKostenDef), "Fehler beim IPA-Selector", ex)

        End Try

    End Sub
End Class
