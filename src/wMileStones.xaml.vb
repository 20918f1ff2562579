' A window shows milestones in one grid and, in a second grid, the sub-milestones of the milestone
' selected in the first. Both are loaded through FMProjektLayer, with a checkbox that decides
' whether deleted entries are included. New and edit actions both open wMilestone_Edit on a
' DataRow, and delete actions go through the layer after a confirmation. Each action then reloads
' the affected grid, and reloading the milestone grid also rebuilds the sub-milestone grid from
' the current selection. Exceptions are caught in the handlers and shown through
' LogHandler.ShowError rather than propagated.
Imports TORTERIO.XMLStructure
Imports System.Windows
Imports System.Windows.Controls
Imports TORTERIO.BLL
Imports TORTERIO
Imports Microsoft.Practices.Prism.Commands

Public Class wMileStones

    ''' <summary>
    ''' Set once in the constructor and passed to every layer call and to the edit dialog, so it
    ''' must be set before Loaded runs.
    ''' </summary>
    Private m_ds As TORTERIODataSource

    ''' <summary>
    ''' DefaultView of the last milestone table, or Nothing when the layer returned no table; it is
    ''' the source for the dialog's value pools and for the rows that EditMilestone looks up.
    ''' </summary>
    Private m_Milestones As DataView
    ''' <summary>
    ''' View for the currently selected parent milestone; it is replaced each time a different
    ''' milestone is selected.
    ''' </summary>
    Private m_SubMilestones As DataView

    Public Sub New(ds As TORTERIODataSource)

        InitializeComponent()

        m_ds = ds

    End Sub

    ''' <summary>
    ''' The first fill of both grids happens here, and a failure only shows an error while the
    ''' window stays open.
    ''' </summary>
    Private Sub wMileStones_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Try

            LoadMileStones()

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Auslesen der Milensteine!", ex)

        End Try

    End Sub

    'New Milestone
    Private Sub btnNew_Click(sender As Object, e As RoutedEventArgs)

        Try

            NewMilestone()

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Erstellen des Milensteines!", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Without parentUid the new row goes into the milestone view, and with it into the
    ''' sub-milestone view with PARENT_UID set. AddNew keeps the row pending in the view until the
    ''' dialog decides. If the chosen view is Nothing, the call throws and the Catch reports it.
    ''' </summary>
    Private Sub NewMilestone(Optional parentUid As Nullable(Of Guid) = Nothing)

        Try

            Dim drv As DataRowView = Nothing
            Dim row As DataRow = Nothing
            Dim isSubMileStone As Boolean = False

            If parentUid.HasValue Then

                drv = m_SubMilestones.AddNew
                row = drv.Row

                row("PARENT_UID") = parentUid.Value

                isSubMileStone = True

            Else

                drv = m_Milestones.AddNew
                row = drv.Row

            End If

            NewEditMilestone(row, isSubMileStone)

            ' A new row that was not saved (dialog cancelled) is dropped from the view again.
            If drv.IsNew Then drv.CancelEdit()

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Erstellen des Meilensteins!", ex)

        End Try

    End Sub

    Private Sub EditMilestone(milestoneUid As Guid, isSubMileStone As Boolean)

        Try

            Dim drv As DataRowView = Nothing

            If isSubMileStone Then

                ' The null-conditional operator leaves drv as Nothing when no view is loaded;
                ' otherwise the search is linear, comparing the Guid with each row's boxed UID
                ' value.
                drv = m_SubMilestones?.Cast(Of DataRowView).FirstOrDefault(Function(tDrv) milestoneUid.Equals(tDrv("UID")))

            Else

                drv = m_Milestones?.Cast(Of DataRowView).FirstOrDefault(Function(tDrv) milestoneUid.Equals(tDrv("UID")))

            End If

            ' The row with the passed UID is taken from the view of the matching grid; without
            ' such a row, no dialog opens.
            If Not IsNothing(drv) Then NewEditMilestone(drv.Row, isSubMileStone)

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Bearbeiten des Meilensteins!", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Shared by create and edit. It opens the modal dialog on the given row and, on a confirmed
    ''' result, reloads the grid matching isSubMileStone.
    ''' </summary>
    Private Sub NewEditMilestone(row As DataRow, isSubMileStone As Boolean)

        Dim dia = New wMilestone_Edit(m_ds, row, isSubMileStone)

        With dia

            ' Pools are built only from top-level milestones. ToTable(True, ...) keeps distinct
            ' values, empty strings are removed (DBNull.ToString also gives an empty string), and
            ' the rest is sorted. For example, values B, A, empty and A give the pool A, B.
            .MilestonePool = (From tRow In m_Milestones.ToTable(True, {"MILESTONE"}) Select tValue = tRow(0).ToString Where Not tValue = String.Empty Select tValue).OrderBy(Function(tValue) tValue).ToList

            .InputAssistancePool = (From tRow In m_Milestones.ToTable(True, {"INPUT_ASSISTANCE"}) Select tValue = tRow(0).ToString Where Not tValue = String.Empty Select tValue).OrderBy(Function(tValue) tValue).ToList

            .ConditionPool = (From tRow In m_Milestones.ToTable(True, {"CONDITION"}) Select tValue = tRow(0).ToString Where Not tValue = String.Empty Select tValue).OrderBy(Function(tValue) tValue).ToList

        End With

        ' ShowDialog returns a nullable Boolean, and only True triggers a reload; False or Nothing
        ' leaves both grids unchanged.
        Dim result As Nullable(Of Boolean) = dia.ShowDialog()

        If result Then

            If (result.Value) Then

                If isSubMileStone Then

                    LoadSubMileStones()

                Else

                    LoadMileStones()

                End If

            End If

        End If

    End Sub

    'Load MileStones
    Private Sub LoadMileStones()

        ' The checkbox state is passed on as a nullable Boolean, so the layer decides how an unset
        ' state is treated.
        Try

            Dim tTAble = FMProjektLayer.GetMileStones(m_ds, chkShowDeleted.IsChecked)

            m_Milestones = Nothing
            If Not IsNothing(tTAble) Then m_Milestones = tTAble.DefaultView

            ' The grid and dvfFView share the same view object, so both show the same rows.
            dgMilestones.ItemsSource = m_Milestones
            dvfFView.View = m_Milestones

            ' The sub grid is cleared first because the following call fills it only when a
            ' DataRowView is selected; with no selection it stays empty.
            dgSubMilestones.ItemsSource = Nothing
            LoadSubMileStones()

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Auslesen der Milensteine!", ex)

        End Try

    End Sub

    ''' <summary>
    ''' Has no own Try and relies on its callers' handlers. A selected row whose UID is DBNull would
    ''' fail the Guid conversion.
    ''' </summary>
    Private Sub LoadSubMileStones()

        If dgMilestones.SelectedItem IsNot Nothing Then

            If TypeOf dgMilestones.SelectedItem Is DataRowView Then

                Dim tUid As Guid = DirectCast(dgMilestones.SelectedItem, DataRowView)("UID")

                LoadSubMileStones(tUid)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads only the children of parentUid, using the same deleted-entries flag as the milestone
    ''' list.
    ''' </summary>
    Private Sub LoadSubMileStones(parentUid As Guid)

        Try

            Dim tTAble = FMProjektLayer.GetSubMileStones(m_ds, parentUid, chkShowDeleted.IsChecked)

            m_SubMilestones = Nothing
            If Not IsNothing(tTAble) Then m_SubMilestones = tTAble.DefaultView

            dgSubMilestones.ItemsSource = m_SubMilestones

        Catch ex As Exception

            TORTERIO.LogHandler.ShowError(GetType(wMileStones), "Fehler beim Auslesen der Eingabehilfen!", ex)

        End Try

    End Sub

    'Delete Milestone
    Private Sub DeleteMileStone(uid As Guid, isSubMileStone As Boolean)

        Try

            Const cMessage As String = "Möchten Sie den Meilenstein löschen?"
            Const cTitle As String = "Meilenstein..."

            ' Only a Yes answer deletes; No closes the prompt without any change.
            If MsgBox(cMessage, MsgBoxStyle.Information + MsgBoxStyle.YesNo, cTitle) = MsgBoxResult.Yes Then

                FMProjektLayer.DeleteMileStone(m_ds, uid)

                ' A sub-milestone delete refreshes only the sub grid, using the milestone that is
                ' still selected.
                If isSubMileStone Then

                    LoadSubMileStones()

                Else

                    LoadMileStones()

                End If

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Löschen des Meielensteins!", ex)

        End Try

    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As RoutedEventArgs)

        LoadMileStones()

    End Sub

    ''' <summary>
    ''' Reloads both grids so that the new flag applies to milestones and sub-milestones alike.
    ''' </summary>
    Private Sub ChkShowDeleted_Checked(sender As Object, e As RoutedEventArgs)

        LoadMileStones()

    End Sub

#Region "CommandsEditMileStone"

    ''' <summary>
    ''' Created with the instance; its CanExecute always returns True, so the bound control is never
    ''' disabled by it.
    ''' </summary>
    Private m_CommandEditMileStone As New DelegateCommand(Of Object)(AddressOf OnEditMileStone, AddressOf OnCanEditMileStone)

    Public ReadOnly Property CommandEditMileStone() As DelegateCommand(Of Object)
        Get
            Return m_CommandEditMileStone
        End Get
    End Property

    Private Sub OnEditMileStone(param As Object)

        Try

            ' Only a Guid parameter, meant as the milestone UID, leads to an edit; any other value
            ' is ignored silently.
            If param IsNot Nothing AndAlso TypeOf param Is Guid Then

                EditMilestone(DirectCast(param, Guid), False)

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Bearbeiten des Meilensteins!", ex)

        End Try

    End Sub

    Private Function OnCanEditMileStone(param As Object) As Boolean

        Return True

    End Function

#End Region

#Region "CommandsAddSubMileStone"

    Private m_CommandAddSubMileStone As New DelegateCommand(Of Object)(AddressOf OnAddSubMileStone, AddressOf OnCanAddSubMileStone)

    Public ReadOnly Property CommandAddSubMileStone() As DelegateCommand(Of Object)
        Get
            Return m_CommandAddSubMileStone
        End Get
    End Property

    Private Sub OnAddSubMileStone(param As Object)

        Try

            If param IsNot Nothing AndAlso TypeOf param Is Guid Then

                ' The boxed Guid converts into the Nullable(Of Guid) parameter, so the new row
                ' becomes a child of that milestone.
                NewMilestone(param)

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Bearbeiten des Meilensteins!", ex)

        End Try

    End Sub

    Private Function OnCanAddSubMileStone(param As Object) As Boolean

        Return True

    End Function

#End Region

#Region "CommandsEditSubMileStone"

    Private m_CommandEditSubMileStone As New DelegateCommand(Of Object)(AddressOf OnEditSubMileStone, AddressOf OnCanEditSubMileStone)

    Public ReadOnly Property CommandEditSubMileStone() As DelegateCommand(Of Object)
        Get
            Return m_CommandEditSubMileStone
        End Get
    End Property

    Private Sub OnEditSubMileStone(param As Object)

        Try

            If param IsNot Nothing AndAlso TypeOf param Is Guid Then

                EditMilestone(DirectCast(param, Guid), True)

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Bearbeiten des Meilensteins!", ex)

        End Try

    End Sub

    Private Function OnCanEditSubMileStone(param As Object) As Boolean

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Each selection change replaces the sub-milestone view. When the selection becomes empty, the
    ''' sub grid keeps whatever it showed before.
    ''' </summary>
    Private Sub dgMilestones_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles dgMilestones.SelectionChanged

        Try

            If dgMilestones.SelectedItem IsNot Nothing Then

                If TypeOf dgMilestones.SelectedItem Is DataRowView Then

                    Dim tUid As Guid = DirectCast(dgMilestones.SelectedItem, DataRowView)("UID")

                    LoadSubMileStones(tUid)

                End If

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Laden der Eingabehilfen!", ex)

        End Try

    End Sub

#Region "CommandsDeleteMileStone"

    Private m_CommandDeleteMileStone As New DelegateCommand(Of Object)(AddressOf OnDeleteMileStone, AddressOf OnCanDeleteMileStone)

    Public ReadOnly Property CommandDeleteMileStone() As DelegateCommand(Of Object)
        Get
            Return m_CommandDeleteMileStone
        End Get
    End Property

    Private Sub OnDeleteMileStone(param As Object)

        Try

            ' The command parameter is ignored; the UID comes from the grid's selected row, and
            ' nothing happens when no row is selected.
            If TypeOf dgMilestones?.SelectedItem Is DataRowView Then

                Dim drv As DataRowView = dgMilestones.SelectedItem

                DeleteMileStone(drv("UID"), False)

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Löschen des Meilensteins!", ex)

        End Try

    End Sub

    Private Function OnCanDeleteMileStone(param As Object) As Boolean

        Return True

    End Function

#End Region

#Region "CommandsDeleteSubMileStone"

    Private m_CommandDeleteSubMileStone As New DelegateCommand(Of Object)(AddressOf OnDeleteSubMileStone, AddressOf OnCanDeleteSubMileStone)

    Public ReadOnly Property CommandDeleteSubMileStone() As DelegateCommand(Of Object)
        Get
            Return m_CommandDeleteSubMileStone
        End Get
    End Property

    Private Sub OnDeleteSubMileStone(param As Object)

        Try

            ' Takes the UID from the sub grid's selection, and the refresh afterwards uses the
            ' selected milestone in the main grid.
            If TypeOf dgSubMilestones?.SelectedItem Is DataRowView Then

                Dim drv As DataRowView = dgSubMilestones.SelectedItem

                DeleteMileStone(drv("UID"), True)

            End If

        Catch ex As Exception

            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Löschen des Meilensteins!", ex)

        End Try

    End Sub

    Private Function OnCanDeleteSubMileStone(param As Object) As Boolean

        Return True

    End Function

#End Region

End Class
