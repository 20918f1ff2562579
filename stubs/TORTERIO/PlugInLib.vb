' Stand-in for the host's plug-in library (TORTERIO.PlugInLib): the plug-in base control, the
' plug-in manager, the header control and the plug-in attributes.
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.FmsTreeNodes

Namespace TORTERIOCollections
    ''' <summary>The selected graphic elements: key = RKV-ID, value = the element's data.</summary>
    Public Class TORTERIOHashArrayList
        Inherits Dictionary(Of String, Object)
    End Class
End Namespace

Namespace TORTERIO.PlugInLib

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public Sub New(name As String, visible As Boolean, description As String, autoStart As Boolean)
            Me.New(name, visible, description, autoStart, "", False)
        End Sub
        Public Sub New(name As String, visible As Boolean, description As String, autoStart As Boolean, group As String, docked As Boolean)
            Me.Name = name
            Me.Description = description
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Description As String
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public Sub New(names As String())
            Me.Names = names
        End Sub
        Public ReadOnly Property Names As String()
    End Class

    Public Class AbstractPlugInUC
        Inherits UserControl
        Public Property PlugInManager As PlugInManager
        Public Property ContainerForm As Form

        Public Overridable Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        End Sub
    End Class

    Public Class PlugInManager
        Public Shared Property Instance As PlugInManager
        Public Shared Property ReportsPath As String = ""
        Public Shared Property AppDataPath As String = ""
        ''' <summary>The root of the properties' plan folders (one folder per property id).</summary>
        Public Property PlansRoot As String = ""

        Public ReadOnly Property SearchProviders As New Dictionary(Of Guid, ISH.Search.SearchProviderBase)

        Public ReadOnly Property SecurityProvider As New DRARALIOSecurityProvider

        Public Shared Sub ShowHelp(owner As Control, url As String)
            MessageBox.Show(owner, url, "Hilfe")
        End Sub

        ''' <summary>Answers the questions plug-ins ask the "FMS Baum" plug-in; a failure comes back as the Exception.</summary>
        Public Function QueryInformation(key As String, queried As String, sender As String) As Object
            If key.StartsWith("liegpath:") Then
                Dim rkv = key.Substring(9).Trim()
                If rkv = "" Then Return String.Empty
                Return Path.Combine(PlansRoot, Left(rkv, 6))
            End If
            If key = "nodes" Then
                Try
                    Return Directory.GetDirectories(PlansRoot)
                Catch ex As Exception
                    Return ex
                End Try
            End If
            Return Nothing
        End Function

        ''' <summary>The drawing viewer is not rebuilt: the file opens in the program the system has for it.</summary>
        Public Sub OpenDrawing(file As String)
            StartFile(file)
        End Sub

        ''' <summary>Starts a file with the program the system has for it; Mono denies starting a file that is not executable, so there xdg-open starts it.</summary>
        Friend Shared Function StartFile(file As String) As Process
            If Type.GetType("Mono.Runtime") Is Nothing Then Return Process.Start(file)
            Return Process.Start("xdg-open", """" & file & """")
        End Function

        ''' <summary>A tree of the drawing files below the plans root (ids from the host's table of them) with check boxes; the callback sees each check.</summary>
        Public Sub SelectDrawingFiles(files As List(Of String), flag As Boolean, onBeforeCheck As TreeViewEventHandler)
            Using f As New Form With {.Text = "Pläne auswählen", .Width = 500, .Height = 500}
                Dim tv As New TreeView With {.Dock = DockStyle.Fill, .CheckBoxes = True}
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                f.Controls.Add(tv) : f.Controls.Add(ok) : f.AcceptButton = ok
                For Each d In If(Directory.Exists(PlansRoot), Directory.GetDirectories(PlansRoot), New String() {})
                    Dim dn As New cFMSTreeNode(0, 0, Nothing, "") With {.Text = Path.GetFileName(d)}
                    For Each fi In Directory.GetFiles(d, "*.*", SearchOption.AllDirectories)
                        Dim fn As New cFMSTreeNode(BLL.FMProjektDigitaleBaustelle.DrawingFileId(XMLStructure.XMLProject.ActiveProject.DefaultDataSource, Path.GetFileName(d), fi), 10, Nothing, fi) With {.Text = Path.GetFileName(fi)}
                        dn.Nodes.Add(fn)
                    Next
                    tv.Nodes.Add(dn)
                Next
                AddHandler tv.BeforeCheck, Sub(s, e) onBeforeCheck?.Invoke(e, New TreeViewEventArgs(e.Node))
                AddHandler tv.AfterCheck, Sub(s, e)
                                              If e.Node.Checked Then files?.Add(DirectCast(e.Node, cFMSTreeNode).DWFFile)
                                          End Sub
                f.ShowDialog()
            End Using
        End Sub
    End Class

    ''' <summary>The header bar of a plug-in window: a title and the help/report buttons.</summary>
    Public Class ucHeader
        Inherits UserControl
        Private ReadOnly m_Title As New Label With {.Dock = DockStyle.Fill, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 12, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly m_Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Right, .Width = 200, .FlowDirection = FlowDirection.RightToLeft}
        Private ReadOnly m_Help As New Button With {.Text = "Hilfe", .Name = "cmdHelp"}
        Private ReadOnly m_Reports As New Button With {.Text = "Berichte", .Name = "cmdReports"}
        Private ReadOnly m_Reserve As New Button With {.Text = "", .Name = "cmdReserve"}

        Public Event HelpClicked As EventHandler
        Public Event ReportClicked As EventHandler

        Public Sub New()
            m_Buttons.Controls.AddRange(New Control() {m_Help, m_Reports, m_Reserve})
            Controls.Add(m_Title)
            Controls.Add(m_Buttons)
            AddHandler m_Help.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
            AddHandler m_Reports.Click, Sub(s, e) RaiseEvent ReportClicked(Me, e)
        End Sub

        Public Property Title As String
            Get
                Return m_Title.Text
            End Get
            Set(value As String)
                m_Title.Text = value
            End Set
        End Property

        Public Property ShowReports As Boolean
            Get
                Return m_Reports.Visible
            End Get
            Set(value As Boolean)
                m_Reports.Visible = value
            End Set
        End Property

        Public Property ShowHelp As Boolean
            Get
                Return m_Help.Visible
            End Get
            Set(value As Boolean)
                m_Help.Visible = value
            End Set
        End Property

        Public Property ShowReserve As Boolean
            Get
                Return m_Reserve.Visible
            End Get
            Set(value As Boolean)
                m_Reserve.Visible = value
            End Set
        End Property

        Public ReadOnly Property ButtonPanelRight As Panel
            Get
                Return m_Buttons
            End Get
        End Property
    End Class
End Namespace
