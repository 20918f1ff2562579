' A window for editing one milestone DataRow. The constructor stores the data source, the row and
' a sub-milestone flag. On Loaded, the row's fields are copied into the input controls. OK writes
' the controls back into the same row object, saves it through
' BLL.FMProjektLayer.InsertUpdateMileStone and closes with both result properties True. Cancel
' closes with both False. The three pool properties fill the controls' suggestion lists.
Option Infer On
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports System.Windows

Public Class wMilestone_Edit
    Inherits Window

    ''' <summary>
    ''' Data source handed to the save call in btnOK_Click; it is not read anywhere else here.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Set alongside DialogResult on both OK and Cancel, so callers can read the outcome from this
    ''' property; it stays Nothing if the window closes any other way.
    ''' </summary>
    Public Property NonModualDialogResult As Boolean?
    Private m_Milestone As DataRow
    Public Property Milestone() As DataRow
        Get
            Return m_Milestone
        End Get
        Set
            m_Milestone = Value
        End Set
    End Property

    Private m_MilestonePool As List(Of String)
    ''' <summary>
    ''' The setter binds the list straight to tbMilestone.ItemsSource, so it relies on
    ''' InitializeComponent having run; the constructor ensures that.
    ''' </summary>
    Public Property MilestonePool As List(Of String)
        Get
            Return m_MilestonePool
        End Get
        Set(value As List(Of String))
            m_MilestonePool = value
            tbMilestone.ItemsSource = m_MilestonePool
        End Set
    End Property

    Private m_InputAssistancePool As List(Of String)
    Public Property InputAssistancePool As List(Of String)
        Get
            Return m_InputAssistancePool
        End Get
        Set(value As List(Of String))
            m_InputAssistancePool = value
            tbInputAssistance.ItemsSource = m_InputAssistancePool
        End Set
    End Property

    Private m_ConditionPool As List(Of String)
    Public Property ConditionPool As List(Of String)
        Get
            Return m_ConditionPool
        End Get
        Set(value As List(Of String))
            m_ConditionPool = value
            tbCondition.ItemsSource = m_ConditionPool
        End Set
    End Property

    Private m_IsSubMileStone As Boolean
    Public Property IsSubMileStone() As Boolean
        Get
            Return m_IsSubMileStone
        End Get
        Set(value As Boolean)
            m_IsSubMileStone = value
        End Set
    End Property

    ''' <summary>
    ''' The row is edited in place, so the caller's DataRow carries the new values after OK.
    ''' </summary>
    Public Sub New(ds As TORTERIODataSource, milestone As DataRow, isSubMileStone As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        Me.m_ds = ds
        Me.m_Milestone = milestone
        Me.m_IsSubMileStone = isSubMileStone
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub wMilestone_Edit_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' For a sub-milestone, the name box is locked and the assistance, min and max controls
            ' are enabled; otherwise they keep their initial states.
            If m_IsSubMileStone Then
                tbMilestone.IsEnabled = False
                tbInputAssistance.IsEnabled = True
                tbMin.IsEnabled = True
                tbMax.IsEnabled = True
            End If
            If m_Milestone IsNot Nothing Then
                tbMilestone.Text = m_Milestone("MILESTONE").ToString()
                tbInputAssistance.Text = m_Milestone("INPUT_ASSISTANCE").ToString()
                tbCondition.Text = m_Milestone("CONDITION").ToString()
                ' A DBNull MIN or MAX is shown as 0, and OK writes that 0 back. For example, a
                ' null MIN is stored as 0 after saving.
                tbMin.Value = CDbl(If(IsDBNull(m_Milestone("MIN")), 0, m_Milestone("MIN")))
                tbMax.Value = CDbl(If(IsDBNull(m_Milestone("MAX")), 0, m_Milestone("MAX")))
                tbDescription.Text = m_Milestone("DESCRIPTION").ToString()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Laden der Meilenstein-Daten.", ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs)
        DialogResult = False
        NonModualDialogResult = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' This needs a non-null row. Any exception while writing or saving is reported, and
            ' the window stays open with no result set.
            m_Milestone("MILESTONE") = tbMilestone.Text
            m_Milestone("INPUT_ASSISTANCE") = tbInputAssistance.Text
            m_Milestone("CONDITION") = tbCondition.Text
            m_Milestone("MIN") = tbMin.Value
            m_Milestone("MAX") = tbMax.Value
            m_Milestone("DESCRIPTION") = tbDescription.Text
            BLL.FMProjektLayer.InsertUpdateMileStone(m_ds, m_Milestone)
            ' The results are set only after the save call returns, so True means
            ' InsertUpdateMileStone completed without throwing.
            DialogResult = True
            NonModualDialogResult = True
            Me.Close()
        Catch ex As Exception
            LogHandler.ShowError(GetType(wMileStones), "Fehler beim Speichern des Meilensteins.", ex)
        End Try
    End Sub
End Class
