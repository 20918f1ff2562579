''' <summary>
''' Represents one project as a tree node with a fixed set of folder children. The constructor
''' stores the id string both in a field and as the node's Name, shows the project name as the text,
''' sets the "objekt" image key through SetNodeIcon, and then adds nine folder nodes. The ID
''' property parses the stored id string back to an Integer when it is read.
''' </summary>
Public Class ProjektNode
    Inherits TreeNode
    Private m_ID As String
    Private m_ProjektNr As String

    Public Sub New(ByVal Id As String, ByVal Projektname As String, ByVal ProjektNr As String)

        m_ID = Id
        Me.Name = Id
        Me.Text = Projektname
        Me.m_ProjektNr = ProjektNr

        ' SetNodeIcon turns the enum value into an ImageList key string. Stockwerk maps to
        ' "objekt".
        SetNodeIcon(cMPManagedIcons.Stockwerk)
        AddSubNodes()
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            ' CInt throws if the constructor got a non-numeric id. For example, "12" returns 12.
            Return CInt(m_ID)
        End Get
    End Property

    Public Property ProjektNr() As String
        Get
            Return Me.m_ProjektNr
        End Get
        Set(ByVal value As String)
            Me.m_ProjektNr = value
        End Set
    End Property

    Private Sub AddSubNodes()
        ' Child keys are the project id plus a suffix from -2 to -10, so id "12" gives keys "12-2"
        ' through "12-10". These keys are unique across projects only if the project ids are
        ' unique. This overload takes image indexes, so the folders use the enum's integer value
        ' as an ImageList index rather than a key.
        Me.Nodes.Add(m_ID & "-2", "Bezugsgrößen", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-3", "Dokumente", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-4", "Kostenübersicht", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-5", "Plandaten", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-6", "Projektsabwicklung", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-7", "Zuweisung Grafische Elemente", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-8", "beteiligte Firmen", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-9", "Meilensteine", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
        Me.Nodes.Add(m_ID & "-10", "Projektzuweisungen", cMPManagedIcons.Normaler_Ordner, cMPManagedIcons.Normaler_Ordner)
    End Sub

    Private Sub SetNodeIcon(ByVal IconId As cMPManagedIcons)
        Dim Icon As String

        Select Case IconId
            Case cMPManagedIcons.Grundstueck
                Icon = "lieg"
            Case cMPManagedIcons.Stockwerk
                Icon = "objekt"
            Case cMPManagedIcons.Flurstueck
                Icon = "lieg_ix"
            Case cMPManagedIcons.Bundesland
                Icon = "land"
            Case cMPManagedIcons.Geschoss
                Icon = "gesch"
            Case cMPManagedIcons.Aussenplan
                Icon = "aussenpl"
            Case cMPManagedIcons.Schnittelement
                Icon = "schnitt"
            Case cMPManagedIcons.Ansichtselement
                Icon = "ansicht"
            Case cMPManagedIcons.Sitzplan
                Icon = "16_1.gif"
            Case cMPManagedIcons.Unterrichtsplan
                Icon = "16_2.gif"
            Case cMPManagedIcons.Eingangsplan
                Icon = "16_3.gif"
            Case cMPManagedIcons.Projekt
                Icon = "16_10.gif"
            Case cMPManagedIcons.Aufmasspunkt
                Icon = "16_20.gif"
            Case cMPManagedIcons.Globus
                Icon = "16_30.gif"

            ' Any enum value not listed above falls back to the Stockwerk image.
            Case Else
                Icon = "objekt"
        End Select

        ' Both keys are set to the same value, so the icon does not change when the node is
        ' selected.
        Me.ImageKey = Icon
        Me.SelectedImageKey = Icon
    End Sub
End Class
