' Drives the project-management plug-in: the main tree trv1 shows either FmsNodes from fmsproject
' with ProjektNodes hung under them or a fixed list of master-data entries, a side tree lists
' projects not yet assigned, and each tree selection refills splMain.Panel2 with a new user
' control. On load the header, category combo, project tree and side tree are built, then buttons
' are enabled by the user's group level, which also picks the SQL and per-project filter for the
' tree. cmdPoolUC.Tag marks the view: "1" for projects, Nothing for master data. Dropping an
' unassigned project on a tree node inserts a project row and rebuilds both trees.
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.FmsTreeNodes
Imports TORTERIO.BLL.Common
Imports TORTERIO.Controls
Imports System.IO
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports System.ComponentModel

<PlugInInfo("Projektmanagement", True, "Projektmanagement", False, "", True)>
<SecurityInfo({PMMain.ProvidedName})>
Public Class PMMain
    Inherits AbstractPlugInUC


    ''' <summary>
    ''' Values are handed to ucStammdaten as its mode, and several also serve as node IDs in the
    ''' master-data tree built by LoadTreeStammdaten, so trv1_AfterSelect can cast such a node's ID
    ''' straight back to a mode. Changing a value therefore changes both the node key and the mode
    ''' it opens.
    ''' </summary>
    Enum ModeEnum
        Indexverwaltung = 2
        IndexGrunddaten = 3
        Kategorien = 4
        NichtZugewieseneProjekte = 5
        Bezugsgroessen = 6
        Kostenuebersicht = 7
        Dokumente = 8
        Plandaten = 9

        Projektsabwicklung = 10

        Referatsleitung = 11

        Projektdaten = 20

        KnotenuebersichtNodeLevel0 = 30
        KnotenuebersichtNodeLevel1 = 31
        KnotenuebersichtNodeLevel2 = 32
        KnotenuebersichtNodeLevel3 = 33

        Kosteneingabe = 40
        Projektzuweisung = 41

        ProjektVorlagen = 42
        ProjektStammdaten = 43

        ZuweisungRKVIDs = 50
    End Enum

    ''' <summary>
    ''' Used as the security policy name read in the constructor, as the SecurityInfo entry on the
    ''' class and as the header title.
    ''' </summary>
    Public Const ProvidedName As String = "Projektmanagement"
    ''' <summary>
    ''' Policy name whose group level decides in LoadBerechtigung whether cmdProjektStammdaten is
    ''' visible; the policy itself is handed to every ucProjektstammdaten.
    ''' </summary>
    Public Const ProvidedNameProjektStammdaten As String = "ProjektmanagementProjektStammdaten"

    Private m_datasource As TORTERIODataSource
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_SecPolicyRechnung As DRARALIOSecurityPolicy
    Private m_SecPolicyProjektstammdaten As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Source rows of the main tree: either the master-data rows added by AddNode (columns ID, PID,
    ''' Name, ClassID) or the table the project query returns, which LoadTreeFmsBaum assigns here.
    ''' cmdPoolUC_Click gives it a new table before LoadTreeStammdaten adds the columns, because
    ''' adding a column name a DataTable already has throws.
    ''' </summary>
    Private m_dt As New DataTable
    ''' <summary>
    ''' Last table shown by a node overview in trv1_AfterSelect; cmdReport_Click passes it to the
    ''' report form, so it stays Nothing until an overview has been opened.
    ''' </summary>
    Private m_dt_Daten As DataTable
    ''' <summary>
    ''' Index of FmsNodes by ID, filled in a first pass so a second pass can attach each node to its
    ''' parent by PID whatever the row order; cleared before every rebuild.
    ''' </summary>
    Private m_fmsNodes As New Dictionary(Of Integer, FmsNode)
    ''' <summary>
    ''' Root of the main tree: the node with PID 0, or the last such node met in the loop when
    ''' several exist.
    ''' </summary>
    Private m_ParentNode As FmsNode
    ''' <summary>
    ''' autoid of the selected project; trv1_AfterSelect resets it to 0 on every selection and sets
    ''' it only for project nodes and their children.
    ''' </summary>
    Private m_projektID As Integer
    ''' <summary>
    ''' Project number looked up for the selected project; DirSearch and DirSearchProjektsarchiv
    ''' compare folder names against it, so it must be set before either search runs.
    ''' </summary>
    Private m_projektnr As Integer
    Private m_UID As Integer
    Private m_pnr As String

    Private m_pluginmanager As PlugInManager
    ''' <summary>
    ''' Texts of the project nodes whose plan folders have already been read into the tree, so
    ''' selecting Plandaten again does not add the folder nodes a second time. LoadTreeFmsBaum
    ''' clears both lists because it rebuilds the nodes they refer to.
    ''' </summary>
    Private m_ListProjektsplaene As New List(Of String)
    ''' <summary>
    ''' Same role for the archive folders read under a Projektsabwicklung node.
    ''' </summary>
    Private m_ListProjektsarchiv As New List(Of String)
    Public Const TechnischAbgeschlossen As String = " TABG"

    ''' <summary>
    ''' Shared by every instance: trv1_AfterCheck adds a number once when its ProjektNode is checked
    ''' and removes it when unchecked, and cmdReport_Click joins the numbers for the report form.
    ''' </summary>
    Public Shared SelectedProjekts As New List(Of String) 'Zur Übergabe der Projektnummern an ucProjektauswahl - werden in PMMain mit Checkboxes angekreuzt

    ''' <summary>
    ''' FindKnotenRekursion selects every node whose text equals this value.
    ''' </summary>
    Public Shared p_Projektname As String = "" 'Übergabe Projektname an FMS Baum. Node muss selektiert werden.
    Public Shared p_Projektnummer As String = ""
    Public Shared pSuchparameter As String = ""

    Private m_GBMProjDirs As New Dictionary(Of String, System.Windows.Forms.TreeNode)
    ''' <summary>
    ''' A tree row with this RKV_KEY is never attached to a parent in LoadTreeFmsBaum, so unless it
    ''' is the PID 0 root, it and everything below it stay out of the tree.
    ''' </summary>
    Const RKV_Key_Exclude As String = "999999"

    Private m_searchRKVID As String = ""
    ''' <summary>
    ''' Folder found by a directory search. DirSearch writes it only on a match, so it is reset to
    ''' empty before each search and empty afterwards means nothing was found.
    ''' </summary>
    Private m_PlanFullname As String = ""

    Public Shared m_SelElements As TORTERIOCollections.TORTERIOHashArrayList 'alle aktuell markierten Grafik_Elemente
    ''' <summary>
    ''' Typed Object while the field is a TORTERIOHashArrayList, so the setter converts at run time
    ''' and a value of another type fails there.
    ''' </summary>
    Shared Property SelElements As Object
        Get
            Return m_SelElements
        End Get
        Set(value As Object)
            m_SelElements = value
        End Set
    End Property

    ''' <summary>
    ''' trv1_AfterSelect chooses the detail control by comparing a node's Text with these constants,
    ''' so a node opens the control only when its text matches exactly.
    ''' </summary>
    Public Const KnotenRKVIDsZuweisung = "Zuweisung Grafische Elemente"
    Public Const KnotenFirma = "beteiligte Firmen"
    Public Const KnotenProjektZuweisungen As String = "Projektzuweisungen"
    Public Const KnotenMeilenstein As String = "Meilensteine"

    Public Shared pProjektBeginn As New Dictionary(Of String, String)
    Public Shared pProjektEnde As New Dictionary(Of String, String)

    ''' <summary>
    ''' Open report windows by their ID; ReportFormClosing removes a closed window and
    ''' CloseAllReportWindows empties the whole map.
    ''' </summary>
    Private m_ReportWindows As New Dictionary(Of Guid, FReports)


    ''' <summary>
    ''' InitializeComponent runs first because the ControlRemoved handler needs splMain to exist;
    ''' the policies, data source and user values below are read once and kept for the instance's
    ''' lifetime.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A control taken out of the detail panel is not shown again, so it is freed.
        AddHandler splMain.Panel2.ControlRemoved, Sub(s, ev) ev.Control.Dispose()

        ' Add any initialization after the InitializeComponent() call.
        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy(PMMain.ProvidedName)
        ' LoadTreeStammdaten shows its last four master-data nodes only when this policy allows
        ' reading.
        m_SecPolicyRechnung = DRARALIOSecurityProvider.GetInheritedSecPolicy("Rechnungsverwaltung")
        m_SecPolicyProjektstammdaten = DRARALIOSecurityProvider.GetInheritedSecPolicy(PMMain.ProvidedNameProjektStammdaten)
        ' Every query here and every control opened in the detail panel uses this data source.
        m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)

        ' m_UID goes to FOffeneProjekte; m_pnr is the number LoadTreeFmsBaum matches against
        ' project responsibles for group level 600.
        m_UID = DRARALIOSecurityProvider.CurrentUser.ID
        m_pnr = DRARALIOSecurityProvider.CurrentUser.PNR

        ' A change of the session key Projekt_ShowProjekt makes this view navigate to that
        ' project; see OnSessionValueChanged.
        AddHandler SessionService.SessionValueChanged, AddressOf Me.OnSessionValueChanged
    End Sub


    ''' <summary>
    ''' The steps run in this order: the header, then the category combo, whose placeholder value -1
    ''' LoadTreeFmsBaum reads as no category filter, then the project tree and the side tree, and
    ''' last the button rights. Any exception ends the remaining steps without a message.
    ''' </summary>
    Private Sub PMMain_Load(sender As System.Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

            m_pluginmanager = Me.PlugInManager

            LoadHeader()
            LoadKategorie()
            Me.ContainerForm.Icon = My.Resources.PlugInIcon

            ' The button text names the view the next click switches to; LoadTreeFmsBaum sets Tag
            ' "1", which cmdPoolUC_Click reads as the project view being shown.
            cmdPoolUC.Text = "Stammdaten"
            LoadTreeFmsBaum()
            LoadNichtzugewiesene()

            LoadBerechtigung()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Puts the shared plug-in header into panTop and routes its help and report buttons to
    ''' cmdHelp_Click and cmdReport_Click; docking after adding lets it fill the panel.
    ''' </summary>
    Private Sub LoadHeader()
        Dim myheader As New TORTERIO.PlugInLib.ucHeader

        panTop.Controls.Add(myheader)

        myheader.Title = ProvidedName
        myheader.ShowReports = True
        myheader.ShowHelp = True
        myheader.ShowReserve = False

        myheader.ButtonPanelRight.ResumeLayout()
        myheader.ButtonPanelRight.Refresh()

        AddHandler myheader.HelpClicked, AddressOf cmdHelp_Click
        AddHandler myheader.ReportClicked, AddressOf cmdReport_Click


        myheader.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Fills the category combo from t_baup_kategorien sorted by text, with a placeholder row whose
    ''' autoid is -1 inserted at index 0. The value -1 means no category in
    ''' cmbKategorie_SelectedIndexChanged and in LoadTreeFmsBaum; ValueMember is set before
    ''' DataSource so SelectedValue yields autoid from the start.
    ''' </summary>
    Private Sub LoadKategorie()
        Try
            Dim SQL As String = "select autoid,langtext from t_baup_kategorien order by langtext"
            Dim dtKat As DataTable = m_datasource.RunQuery(SQL)
            Dim dr As DataRow = dtKat.NewRow
            dr("autoid") = "-1"
            dr("langtext") = "Bitte wählen"
            dtKat.Rows.InsertAt(dr, 0)

            cmbKategorie.ValueMember = "autoid"
            cmbKategorie.DisplayMember = "langtext"
            cmbKategorie.DataSource = dtKat
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Befüllen der Kategorie", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fills cmbUnterKat with the lookup entries of type Kategorie whose pautoid is the chosen
    ''' category, again with an autoid -1 placeholder first. The query selects every column, and the
    ''' placeholder needs autoid and lookupeintrag among them; a failure is logged and the combo
    ''' keeps its old list.
    ''' </summary>
    Private Sub LoadUnterkategorie()
        Try
            Dim SQL As String = "select * from t_baup_lookup where lookuptyp='Kategorie' and pautoid=" & cmbKategorie.SelectedValue & " order by lookupeintrag"
            Dim dtKat As DataTable = m_datasource.RunQuery(SQL)
            Dim dr As DataRow = dtKat.NewRow
            dr("autoid") = "-1"
            dr("lookupeintrag") = "Bitte wählen"
            dtKat.Rows.InsertAt(dr, 0)

            cmbUnterKat.ValueMember = "autoid"
            cmbUnterKat.DisplayMember = "lookupeintrag"
            cmbUnterKat.DataSource = dtKat
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Befüllen der Unterkategorie", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only builds rows in m_dt; LoadTreeDaten turns them into nodes, so both run in that order,
    ''' and m_dt must be a new table because the columns are added here each time. Every row gets
    ''' ClassID 4.
    ''' </summary>
    Private Sub LoadTreeStammdaten()
        Try
            m_fmsNodes.Clear()
            Me.trv1.Nodes.Clear()

            m_dt.Columns.Add("ID")
            m_dt.Columns.Add("PID")
            m_dt.Columns.Add("Name")
            m_dt.Columns.Add("ClassID")

            ' ID 1 lies below every ModeEnum value, so the root cannot clash with a child key, and
            ' PID 0 makes it the root in LoadTreeDaten; the children below use PID 1 to hang under
            ' it.
            AddNode(1, 0, 4, "Stammdaten Projekte") 'Bug 809 Testphase 5


            AddNode(ModeEnum.Indexverwaltung, 1, 4, "Indexverwaltung") 'Bug 809 Testphase 5
            AddNode(ModeEnum.IndexGrunddaten, 1, 4, "Index-Grunddaten") 'Bug 809 Testphase 5
            AddNode(ModeEnum.Kategorien, 1, 4, "Kategorien") 'Bug 809 Testphase 5

            AddNode(ModeEnum.Bezugsgroessen, 1, 4, "Bezugsgrößenverwaltung") 'Bug 809 Testphase 5
            AddNode(ModeEnum.Referatsleitung, 1, 4, "Referatsleitung verwalten") 'Bug 809 Testphase 5

            ' The four entries below need read rights on the Rechnungsverwaltung policy; their
            ' texts must match the branches in trv1_AfterSelect.
            If (m_SecPolicyRechnung.AllowRead = True) Then
                AddNode(ModeEnum.Kosteneingabe, 1, 4, "Def. Kosteneingabe")
                AddNode(ModeEnum.Projektzuweisung, 1, 4, "Projekt anlegen")
                AddNode(ModeEnum.ProjektVorlagen, 1, 4, "Projektvorlagen") 'Bug 809 Testphase 5
                AddNode(ModeEnum.ProjektStammdaten, 1, 4, "Projektstammdaten") 'Bug 809 Testphase 5
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Stammdaten")
        End Try
    End Sub


    ''' <summary>
    ''' Appends one master-data row; any failure leaves the row out without a message.
    ''' </summary>
    Private Sub AddNode(ID As Integer, PID As Integer, Classid As Integer, Name As String)
        Try

            Dim dr As DataRow = m_dt.NewRow
            dr("ID") = ID
            dr("PID") = PID
            dr("Name") = Name
            dr("ClassID") = Classid
            m_dt.Rows.Add(dr)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds master-data nodes in two passes, first indexing every row by ID and then attaching
    ''' each node to its parent, so a child may come before its parent in m_dt. A duplicate ID makes
    ''' Dictionary.Add throw and the catch ends the build; a node whose PID is not a key stays
    ''' unattached.
    ''' </summary>
    Private Sub LoadTreeDaten()
        Try
            ' Checkboxes serve report selection in the project view only; LoadTreeFmsBaum turns
            ' them back on.
            trv1.CheckBoxes = False

            Dim dr As DataRow
            For Each dr In m_dt.Rows
                ' The column is named PID, yet "PId" finds it because DataRow falls back to a
                ' case-insensitive column name match.
                Dim Node As FmsNode = New FmsNode(dr("ID"), dr("PId"), dr)
                m_fmsNodes.Add(Node.ID, Node)
            Next

            For Each Node As FmsNode In m_fmsNodes.Values
                If Node.PID = 0 Then
                    m_ParentNode = Node
                End If
                If m_fmsNodes.ContainsKey(Node.PID) Then
                    m_fmsNodes(Node.PID).Nodes.Add(Node)
                End If
            Next

            If m_ParentNode IsNot Nothing Then
                Me.trv1.Nodes.Add(m_ParentNode)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picking a category only loads its subcategories; the tree is rebuilt with the filter once a
    ''' subcategory is chosen, because LoadTreeFmsBaum filters on both values. Going back to the
    ''' placeholder -1 rebuilds the unfiltered tree, prunes empty nodes, selects the root and resets
    ''' and disables the subcategory combo.
    ''' </summary>
    Private Sub cmbKategorie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbKategorie.SelectedIndexChanged
        Try
            If cmbKategorie.SelectedValue <> -1 Then
                LoadUnterkategorie()
                cmbUnterKat.Enabled = True
            Else 'Keine Kategorie gewählt
                splMain.Panel2.Controls.Clear()
                LoadTreeFmsBaum()
                LeereKnotenEntfernen(trv1.Nodes)
                trv1.SelectedNode = trv1.Nodes(0)
                ' The subcategory handler ignores the placeholder value, so this does not rebuild
                ' the tree a second time.
                cmbUnterKat.SelectedValue = -1
                cmbUnterKat.Enabled = False
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Befüllen der Unterkategorien.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree filtered by category and subcategory, prunes empty FmsNodes and selects
    ''' the root, which raises trv1_AfterSelect and refills the detail panel.
    ''' </summary>
    Private Sub cmbUnterKat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnterKat.SelectedIndexChanged
        Try
            If cmbUnterKat.SelectedValue <> -1 Then
                splMain.Panel2.Controls.Clear()
                LoadTreeFmsBaum()
                LeereKnotenEntfernen(trv1.Nodes)
                trv1.SelectedNode = trv1.Nodes(0)
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Befüllen der Unterkategorien.", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the latest graphic selection in the shared field for code that reads SelElements.
    ''' </summary>
    Public Overrides Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        SelElements = Elements
    End Sub


    'Selektieren eines Knoten im Fms-Baum, öffnen der entsprch. Usercontrols
    Private Sub trv1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv1.AfterSelect
        Try
            ' Reset first so every node other than a project node or its child leaves no project
            ' id behind.
            m_projektID = 0
            ' Empty table passed to ucStammdaten in every branch that has no query result to give
            ' it.
            Dim dt As New DataTable  'Temporäre Tabelle
            ' AfterSelect comes after the selection has moved, so when AllowedChange refuses, the
            ' tree shows the new node while the panel keeps the unsaved control.
            If AllowedChange() Then

                ' The class is tested by its name, so a subclass with another name takes none of
                ' these branches. LoadTreeFmsBaum names a ProjektNode autoid-index, for example
                ' "57-2" for the third project row of autoid 57, and the split gives back 57.
                ' Clearing the panel disposes the old control through the ControlRemoved handler
                ' set in the constructor.
                If e.Node.GetType.Name = "ProjektNode" Then 'Projektknoten ausgewählt, hier wird die Projekt autoid temporär im Name gespeichert.
                    splMain.Panel2.Controls.Clear()
                    Dim idArr() As String = e.Node.Name.ToString.Split("-")
                    Me.m_projektID = CInt(idArr(0))

                    ' The parent is the FmsNode whose Tag LoadTreeFmsBaum set to its RKV_KEY.
                    Dim kat As String = e.Node.Parent.Tag
                    Dim baubeschreibung As New ucBaubeschreibung(m_datasource, kat, m_projektID) 'Projektid übergeben
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(baubeschreibung)
                    splMain.Visible = True
                    baubeschreibung.Dock = DockStyle.Fill

                ElseIf e.Node.GetType.Name = "TreeNode" Then

                    ' A plain TreeNode is taken as a child of a ProjektNode: its grandparent
                    ' carries the RKV_KEY and its Name must start with the project autoid before a
                    ' "-", otherwise CInt throws and the catch logs it.
                    Dim kat As String = e.Node.Parent.Parent.Tag
                    Dim idArr() As String = e.Node.Name.ToString.Split("-")
                    Dim projektid As Integer = CInt(idArr(0))
                    m_projektID = projektid

                    ' The child's Text picks the control; each branch replaces the panel content
                    ' with a new control for this project.
                    If e.Node.Text = "Basisdaten" Then
                        Dim baubeschreibung As New ucBaubeschreibung(m_datasource, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(baubeschreibung)
                        splMain.Visible = True
                        baubeschreibung.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = "Bezugsgrößen" Then
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Bezugsgroessen, dt, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Panel2.Visible = True
                        stammdaten.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = "Dokumente" Then
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Dokumente, dt, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Panel2.Visible = True
                        stammdaten.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = "Kostenübersicht" Then
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Kostenuebersicht, dt, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Panel2.Visible = True
                        stammdaten.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = "Plandaten" Then 'Subnode Plandaten ausgewählt
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Plandaten, dt, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Panel2.Visible = True
                        stammdaten.Dock = DockStyle.Fill

                        ' The plan folder root comes from the FMS Baum plug-in, asked with
                        ' "liegpath:" plus the project's rkv_id; an empty answer stops here with a
                        ' message, after the control is already shown.
                        Dim SQL_RKVID As String = "select rkv_id from t_baup_projektdaten where autoid=" & Me.m_projektID
                        Dim dt_projektdaten As DataTable = m_datasource.RunQuery(SQL_RKVID)
                        Dim rootpath As String = PlugInManager.QueryInformation("liegpath:" & dt_projektdaten.Rows(0)("rkv_id"), "FMS Baum", "ThemeReportFiles")
                        If rootpath = String.Empty Then
                            MsgBox("Abfrage an den FMS Baum war erfolglos! Bitte prüfen Sie ihre Systemrechte.", MsgBoxStyle.Exclamation, "Themenbericht")
                            Exit Sub
                        End If

                        ' The project number must be loaded before DirSearch, which matches folder
                        ' names against it.
                        Dim dtProjekt As DataRow = Dblayer.GetProjektNr(m_datasource, m_projektID)
                        m_projektnr = dtProjekt("projektnr")
                        ' Keyed by the project node's text: the folders are read once per project
                        ' node until the next tree rebuild, and the node is recorded even when no
                        ' folder was found.
                        If m_ListProjektsplaene.Contains(e.Node.Parent.Text) = False Then   'Prüft, ob Plandaten schon angezeigt werden. Wenn nicht, wird Verzeichnis gesucht und in den BaumÜbergeben
                            m_searchRKVID = e.Node.Parent.Parent.Tag
                            ' Searches below PLANARCHIV\PROJEKTSPLAENE under that root; DirSearch
                            ' leaves m_PlanFullname set to the last matching folder of its walk.
                            Dim Planpath As String = Path.Combine(rootpath, "PLANARCHIV\PROJEKTSPLAENE")
                            Dim di As New DirectoryInfo(Planpath)
                            m_PlanFullname = "" 'aktuelles Verzeichnis
                            Call DirSearch(di)

                            If m_PlanFullname <> String.Empty Then
                                Dim GBMPlanpath As New DirectoryInfo(m_PlanFullname)
                                ' Subfolders and .dwf, .pdf and .jpg files of the project folder
                                ' are added under the Plandaten node, with files read down to
                                ' three folder levels below it.
                                ReadSubFoldersProj(GBMPlanpath, e.Node.Parent, e.Node, {"*.dwf", "*.pdf", "*.jpg"}, False, 0, 3)
                            End If
                            m_ListProjektsplaene.Add(e.Node.Parent.Text)
                        End If

                    ElseIf e.Node.Text = "Projektsabwicklung" Then
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Projektsabwicklung, dt, kat, projektid) 'Projektid übergeben
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Panel2.Visible = True
                        stammdaten.Dock = DockStyle.Fill

                        ' The answer is only tested: Nothing or an Exception from the FMS Baum
                        ' plug-in shows a message and ends the handler, with the control already
                        ' in the panel.
                        Dim nodes = PlugInManager.QueryInformation("nodes", "FMS Baum", "ThemeReportFiles")
                        If (nodes Is Nothing) Then
                            MsgBox("Abfrage an den FMS Baum war erfolglos! Bitte prüfen Sie ihre Systemrechte.", MsgBoxStyle.Exclamation, "Themenbericht")
                            Exit Sub
                        End If

                        If (TypeOf nodes Is System.Exception) Then
                            MsgBox(DirectCast(nodes, System.Exception).Message, MsgBoxStyle.Critical, "Themenbericht")
                            Exit Sub
                        End If

                        Dim dtProjekt As DataRow = Dblayer.GetProjektNr(m_datasource, m_projektID)
                        m_projektnr = dtProjekt("projektnr")

                        ' Same once-per-project-node rule as for Plandaten, with its own list.
                        If m_ListProjektsarchiv.Contains(e.Node.Parent.Text) = False Then   'Prüft, ob Plandaten schon angezeigt werden. Wenn nicht, wird Verzeichnis gesucht und in den BaumÜbergeben
                            Dim path As String = ""
                            path = My.Settings.GBMProjRootPath 'FMS2
                            Dim GBMProjektpath As New DirectoryInfo(path)
                            m_PlanFullname = "" 'aktuelles Verzeichnis

                            Dim directories As New List(Of String)
                            ' The walk collects every folder below the GBMProjRootPath setting
                            ' whose path ends in seven digits in brackets and contains the project
                            ' number in brackets, and the first one collected is used.
                            DirSearchProjektsarchiv(path, directories)
                            m_PlanFullname = directories(0)
                            If m_PlanFullname <> String.Empty Then
                                Dim GBMProjDir As New DirectoryInfo(m_PlanFullname)
                                ' Here the found folder's content goes under the
                                ' Projektsabwicklung node itself, with every file type.
                                ReadSubFoldersProj(GBMProjDir, e.Node, e.Node, {"*.*"}, False, 0, 3)
                            End If
                            m_ListProjektsarchiv.Add(e.Node.Parent.Text)
                        End If

                    ElseIf e.Node.Text = KnotenRKVIDsZuweisung Then
                        Dim ctrl As New ucZuweisungRKVIDs(m_datasource, m_pluginmanager, m_projektID)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(ctrl)
                        splMain.Panel2.Visible = True
                        ctrl.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = KnotenFirma Then
                        Dim ctrl As New ucFirmenzuweisung(m_datasource, m_projektID)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(ctrl)
                        splMain.Panel2.Visible = True
                        ctrl.Dock = DockStyle.Fill

                        'Bug 809 - Testphase 5
                    ElseIf e.Node.Text = KnotenMeilenstein Then
                        Dim ctrl As New ucMilestones(m_datasource, m_projektID)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(ctrl)
                        splMain.Panel2.Visible = True
                        ctrl.Dock = DockStyle.Fill

                    ElseIf e.Node.Text = KnotenProjektZuweisungen Then
                        Dim ctrl As New ucProjektZuweisung(m_datasource, m_projektID)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(ctrl)
                        splMain.Panel2.Visible = True
                        ctrl.Dock = DockStyle.Fill
                    End If


                    'Neue Controls 

                ElseIf e.Node.Text = "Def. Kosteneingabe" Then
                    ' Master-data nodes are matched by the texts given to AddNode in
                    ' LoadTreeStammdaten; each opens its own editor without a project.
                    Dim kostendef As New ucKostenDef(m_datasource)
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(kostendef)
                    splMain.Panel2.Visible = True
                    kostendef.Dock = DockStyle.Fill

                ElseIf e.Node.Text = "Projekt anlegen" Then
                    Dim ukostenprojektanlegen As New ucKostenProjektZuw(m_datasource)
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(ukostenprojektanlegen)
                    splMain.Panel2.Visible = True
                    ukostenprojektanlegen.Dock = DockStyle.Fill

                ElseIf e.Node.Text = "Projektvorlagen" Then
                    ' Neues Control 
                    Dim ucontrol As New ucProjektVorlagen(m_datasource) 'Usercontrol Projektvorlagen
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(ucontrol)
                    splMain.Panel2.Visible = True
                    ucontrol.Dock = DockStyle.Fill


                ElseIf e.Node.Text = "Projektstammdaten" Then
                    ' Neues Control 
                    Dim ucontrol As New ucProjektstammdaten(m_datasource, m_SecPolicyProjektstammdaten, True) 'Usercontrol Projektstammdaten
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(ucontrol)
                    splMain.Panel2.Visible = True
                    ucontrol.Dock = DockStyle.Fill

                    'Ende Neues Control

                ElseIf e.Node.Text = "Indexverwaltung" OrElse e.Node.Text = "Index-Grunddaten" OrElse e.Node.Text = "Kategorien" OrElse e.Node.Text = "Nicht zugewiesene Projekte" OrElse e.Node.Text = "Referatsleitung verwalten" Then
                    ' The master-data node's ID is a ModeEnum value, so it becomes the mode
                    ' directly; project id 0 is passed as no project is selected.
                    Dim mode As ModeEnum = CType(CType(e.Node, FmsNode).ID, ModeEnum)
                    Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, mode, dt, "ka", 0)
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(stammdaten)
                    splMain.Panel2.Visible = True
                    stammdaten.Dock = DockStyle.Fill

                ElseIf e.Node.Text = "Bezugsgrößenverwaltung" Then 'Bug 1169
                    ' This node's ID is also ModeEnum.Bezugsgroessen; the project child
                    ' "Bezugsgrößen" is handled above with a project id, this entry with 0.
                    Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Bezugsgroessen, dt, "ka", 0)
                    splMain.Panel2.Controls.Clear()
                    splMain.Panel2.Controls.Add(stammdaten)
                    splMain.Panel2.Visible = True
                    stammdaten.Dock = DockStyle.Fill

                ElseIf cmdPoolUC.Tag = 1 Then
                    ' Levels 0 to 2 show an overview of every project below the node, level 3
                    ' shows project data. The numbers of all ProjektNodes in the subtree, the node
                    ' itself included, fetch the rows, which are kept in m_dt_Daten for the
                    ' report, and the node's Tag, its RKV_KEY, goes along as the path argument.
                    If e.Node.Level < 3 Then
                        'Check welche Projekte ausgewählt sind 
                        Dim Projektids As New List(Of String)
                        GetProjektIdsFromNode(e.Node, Projektids)

                        Dim tProjekte = Dblayer.GetKnotenuebersichtByProjIds(m_datasource, Projektids)
                        m_dt_Daten = tProjekte
                        Dim lieg_path As String = e.Node.Tag
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.KnotenuebersichtNodeLevel0, tProjekte, lieg_path, 0)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Visible = True
                        stammdaten.Dock = DockStyle.Fill
                        ' When the control raises EvLoadTree, FindKnoten selects the node named by
                        ' p_Projektname.
                        AddHandler stammdaten.EvLoadTree, Sub() FindKnoten()
                    ElseIf e.Node.Level = 3 Then
                        'Check welche Projekte ausgewählt sind 
                        Dim Projektids As New List(Of String)
                        GetProjektIdsFromNode(e.Node, Projektids)

                        Dim tProjekte = Dblayer.GetKnotenuebersichtByProjIds(m_datasource, Projektids)
                        m_dt_Daten = tProjekte
                        Dim lieg_path As String = e.Node.Tag
                        Dim stammdaten As New ucStammdaten(m_datasource, m_pluginmanager, ModeEnum.Projektdaten, tProjekte, lieg_path, 0)
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Controls.Add(stammdaten)
                        splMain.Visible = True
                        stammdaten.Dock = DockStyle.Fill
                        AddHandler stammdaten.EvLoadTree, Sub() FindKnoten()
                    End If

                Else
                    ' In master data a node with no matching text only empties the panel, and only
                    ' when it is the level 0 root.
                    If e.Node.Level = 0 Then
                        splMain.Panel2.Controls.Clear()
                        splMain.Panel2.Visible = True
                    End If
                End If

            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Selektieren!", ex)
        End Try

    End Sub

    Private Sub trv1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles trv1.AfterCheck
        Try
            ' A checked ProjektNode adds its project number to SelectedProjekts, looked up by the
            ' autoid before the "-" in its Name; an unchecked one removes it. An FmsNode passes
            ' its state to its children, and each child whose state changes raises AfterCheck
            ' again, so project nodes further down reach the first branch and the list follows the
            ' whole subtree. Errors are dropped.
            If e.Node.GetType.Name = "ProjektNode" Then 'Projektknoten ausgewählt, hier wird die Projekt autoid temporär im Name gespeichert.

                Dim idArr() As String = e.Node.Name.ToString.Split("-")
                Dim aProjekt As DataRow = Dblayer.GetProjektNr(m_datasource, idArr(0))

                If e.Node.Checked = True Then
                    If Not SelectedProjekts.Contains(aProjekt("projektnr")) Then
                        SelectedProjekts.Add(aProjekt("projektnr"))
                    End If
                Else
                    SelectedProjekts.Remove(aProjekt("projektnr"))
                End If

            ElseIf e.Node.GetType.Name = "FmsNode" Then 'Subnodes als akt. markiert oder nicht übergeben.

                If (e.Node.Checked = True) Then
                    Me.CheckUncheckNode(DirectCast(e.Node, FmsNode), 0)
                Else
                    Me.CheckUncheckNode(DirectCast(e.Node, FmsNode), 1)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    'Bezugsgroessen/Plandaten: Dateien öffnen
    Private Sub trv1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trv1.NodeMouseDoubleClick
        Try
            ' A cFMSTreeNode opens its DWF file in the drawing view; another node is opened only
            ' when its Tag is the path of an existing file, as ReadSubFoldersProj sets for file
            ' nodes. Folder nodes and FmsNodes, whose Tag is a key, do nothing.
            If e.Node.GetType.Name.ToLower = "cfmstreenode" AndAlso File.Exists(CObj(e.Node).DWFFile) Then 'FMS Node Liegenschaften dwf-Datei öffnen
                PlugInManager.OpenDrawing(CObj(e.Node).DWFFile)
            ElseIf TypeOf e.Node Is TreeNode Then
                If e.Node.Tag IsNot Nothing AndAlso File.Exists(e.Node.Tag) Then
                    Dim plan As Process = New Process
                    ' Starting a document path runs the shell's associated program, as
                    ' UseShellExecute is on by default on .NET Framework.
                    plan.StartInfo.FileName = e.Node.Tag
                    ' Mono denies starting a file that is not executable: xdg-open starts it there.
                    If Type.GetType("Mono.Runtime") IsNot Nothing Then plan.StartInfo = New ProcessStartInfo("xdg-open", """" & e.Node.Tag & """")
                    plan.Start()
                End If
            End If
        Catch
            MsgBox("Fehler beim Öffnen eines Dokuments oder Plans!", MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub


    ''' <summary>
    ''' All rights-bound controls are switched off first, so each call starts from the same state.
    ''' Group level 100 or below with write access enables all four, so only those users can switch
    ''' to master data, import or drag projects; level 600 enables only the open-projects button;
    ''' every other level keeps them off. cmdProjektStammdaten follows its own policy and shows for
    ''' level 500 or below.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            cmdPoolUC.Enabled = False
            cmdImport.Enabled = False
            cmdOffeneProjekte.Enabled = False
            TreeNichtzugewieseneProjekte.Enabled = False
            cmdProjektStammdaten.Visible = False

            If m_SecPolicy.GroupLevel <= 100 AndAlso m_SecPolicy.AllowWrite Then 'Administrator
                cmdPoolUC.Enabled = True
                cmdImport.Enabled = True
                cmdOffeneProjekte.Enabled = True
                TreeNichtzugewieseneProjekte.Enabled = True
            ElseIf m_SecPolicy.GroupLevel = 500 Then 'Projektcontroller
            ElseIf m_SecPolicy.GroupLevel = 600 Then 'Projektleiter
                cmdOffeneProjekte.Enabled = True
            ElseIf m_SecPolicy.GroupLevel = 700 Then 'Bauleiter
            ElseIf m_SecPolicy.GroupLevel = 900 Then 'Referatsleiter
            ElseIf m_SecPolicy.GroupLevel = 901 Then 'Leistungsstellen

            Else 'Read-only

            End If

            If m_SecPolicyProjektstammdaten.GroupLevel <= 500 Then
                cmdProjektStammdaten.Visible = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    '----------------------------------------------------------------------------------------
    'Funktionen hierher verschoben
    '----------------------------------------------------------------------------------------
    Private Sub DirSearch(ByVal dirinfo As System.IO.DirectoryInfo)
        'Suchen des Projektverzeichnisses, anhand der Projektnr 
        Try
            ' Walks every folder below dirinfo depth first.
            Dim td As DirectoryInfo
            For Each td In dirinfo.GetDirectories ' Das aktuelle verzeichnis
                ' Only direct subfolders of a folder named PROJEKTSPLAENE are candidates.
                ' "FMS" is removed before the name is compared with the project number. Example:
                ' projektnr 1234 matches "FMS1234", but not "FMS12345".
                If td.Parent.Name = "PROJEKTSPLAENE" Then
                    If (td.Name.Replace("FMS", "") = CStr(m_projektnr)) Then
                        m_PlanFullname = td.FullName
                    End If
                End If
                ' The walk continues below a match too, so a later match overwrites
                ' m_PlanFullname. A failure in a deeper call is logged in that call and the loop
                ' here goes on with the next folder.
                Call DirSearch(td) ' rekursiv an eine Unterfunktion übergeben
            Next
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Durchsuchen der Verzeichnisse", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collects every folder below dir whose full path ends in a bracketed seven-digit number and
    ''' contains the project number in brackets; a path ending "Neubau (1234567)" matches project
    ''' number 1234567, while 123456 fails the second test because "(123456)" is not in the path.
    ''' </summary>
    Private Sub DirSearchProjektsarchiv(dir As String, directories As List(Of String))
        Try
            Dim td As String
            For Each td In Directory.GetDirectories(dir) ' Das aktuelle verzeichnis
                If td Like "*(#######)" Then
                    If (td Like "*(" & m_projektnr & ")*") Then
                        directories.Add(td)
                    End If
                End If
                Call DirSearchProjektsarchiv(td, directories) ' rekursiv an eine Unterfunktion übergeben
            Next
        Catch ex As Exception
            LogHandler.LogError(GetType(PMMain), "Fehler beim Durchsuchen der Verzeichnisse", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the children of n depth first; a child whose text, with "FMS" removed, contains the
    ''' first four digits of m_projektnr goes to PrintRecursive3, which adds every node below it
    ''' whose text contains the whole number to trv1's selected node. For example 1234567 searches
    ''' for "1234" first; a number with fewer than four digits makes Substring throw and the message
    ''' box shows it. Knotenname and Unterscheidung are only passed along.
    ''' </summary>
    Private Sub PrintRecursive2(ByVal n As TreeNode, Knotenname As String, Unterscheidung As String)   ' rekursive Ausgabe eines Baumes n.Text
        Dim tn As TreeNode
        Try
            For Each tn In n.Nodes
                If tn.Text.Replace("FMS", "").Contains(m_projektnr.ToString.Substring(0, 4)) Then
                    Call PrintRecursive3(tn, Knotenname, Unterscheidung)
                End If
                Call PrintRecursive2(tn, Knotenname, Unterscheidung) ' rekursiv die Unterelemente durchlaufen
            Next
        Catch ex As Exception
            MsgBox("Fehler in Rekursion. 2 " & ex.Message)
        End Try

    End Sub

    Private Sub PrintRecursive3(ByVal n As TreeNode, Knotenname As String, Unterscheidung As String)   ' rekursive Ausgabe eines Baumes n.Text
        Dim tn As TreeNode
        Try
            For Each tn In n.Nodes
                If tn.Text.Replace("FMS", "").Contains(Me.m_projektnr) Then

                    Me.trv1.SelectedNode.Nodes.Add(tn)
                End If
                Call PrintRecursive3(tn, Knotenname, Unterscheidung) ' rekursiv die Unterelemente durchlaufen
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds planDir's subfolders as "dir" nodes under planNode, then the files matching
    ''' FilePattern. Depth counts from 0 and recursion stops at MaxDepth: with 0 and 3, files are
    ''' listed in planDir and in folders up to three levels below it, while folders four levels down
    ''' appear as empty nodes. topNode is passed on unchanged.
    ''' </summary>
    Private Sub ReadSubFoldersProj(ByVal planDir As DirectoryInfo, topNode As TreeNode, planNode As TreeNode, ByVal FilePattern() As String, Optional ByVal MakeFMSNode As Boolean = False, Optional ByVal Depth As Integer = 0, Optional ByVal MaxDepth As Integer = 1)

        Dim subDirs As DirectoryInfo() = planDir.GetDirectories() ' holt die Unterverzeichnisse "Planarchiv/..."
        If subDirs.Length > 0 Then
            For Each subDir As DirectoryInfo In subDirs
                Dim NodeDir As TreeNode = planNode.Nodes.Add(subDir.Name)
                NodeDir.ImageKey = "dir"
                NodeDir.SelectedImageKey = NodeDir.ImageKey

                If Depth < MaxDepth Then
                    Call ReadSubFoldersProj(subDir, planNode, NodeDir, FilePattern, MakeFMSNode, Depth + 1, MaxDepth)
                End If
            Next
        End If

        ' Each pattern is queried on its own and the results are appended, so a file matching two
        ' patterns appears twice.
        Dim fileList As New List(Of System.IO.FileInfo)
        For Each pat As String In FilePattern
            Dim files As System.IO.FileInfo() = planDir.GetFiles(pat)
            fileList.AddRange(files)
        Next

        ' The setting lists extensions each followed by ";". The test is a case-sensitive
        ' substring search, so with ".tmp;.bak;" a file "x.bak" is skipped while "x.BAK" is kept,
        ' and an entry without a trailing ";" never matches.
        Dim ExcludeExtensions As String = PropertyService.Get(Of String)("RKVView.FMSTree.ExcludeExtensions", "")

        For Each fInfo As System.IO.FileInfo In fileList

            Dim FExt As String = Path.GetExtension(fInfo.FullName)
            If ExcludeExtensions <> String.Empty AndAlso ExcludeExtensions.Contains(FExt & ";") Then Continue For
            Dim nfile As TreeNode

            ' Only with MakeFMSNode does a .dwf become a cFMSTreeNode, which a double-click opens
            ' as a drawing; every other file becomes a plain node named after the file.
            If (MakeFMSNode = True) AndAlso (fInfo.Extension.ToLower = ".dwf") Then
                Dim nNodeFMSDWF As cFMSTreeNode = New cFMSTreeNode(-1, -1, Nothing, "")
                nNodeFMSDWF.SetDWFFile(fInfo.FullName)
                nNodeFMSDWF.Name = fInfo.Name
                nNodeFMSDWF.Text = nNodeFMSDWF.Name
                nfile = nNodeFMSDWF
                planNode.Nodes.Add(nfile)
            Else
                nfile = planNode.Nodes.Add(fInfo.Name)
                nfile.Name = fInfo.Name
            End If
            nfile.ImageKey = GetFileImgKey(fInfo.Name)
            nfile.SelectedImageKey = nfile.ImageKey
            ' The full path in Tag is what trv1_NodeMouseDoubleClick opens.
            nfile.Tag = fInfo.FullName
        Next
    End Sub

    ''' <summary>
    ''' Maps a file's lowercased extension to an image key; for example "Plan.PDF" gives "pdf",
    ''' while ".docx" or ".xlsx" match no case and give "filedefault".
    ''' </summary>
    Private Function GetFileImgKey(filename As String) As String
        Dim fext As String = Path.GetExtension(filename).ToLower

        Select Case fext
            Case ".mdb"
                Return "mdb"
            Case ".pdf"
                Return "pdf"
            Case ".doc"
                Return "doc"
            Case ".xls"
                Return "xls"
            Case ".zip"
                Return "zip"
            Case ".txt"
                Return "txt"
            Case ".dwg"
                Return "dwg"
            Case ".dwf"
                Return "dwf"
            Case ".jpg", ".jpeg", ".bmp", ".gif", ".tif"
                Return "pic"
            Case Else
                Return "filedefault"
        End Select
    End Function

    ''' <summary>
    ''' Toggles the main tree. Tag Nothing means master data is shown, so the click loads the
    ''' project tree, the side tree and the rights again; otherwise master data is built, Tag
    ''' cleared and the side tree emptied, so no drag starts there. Both paths empty the detail
    ''' panel, and AllowedChange keeps unsaved ucStammdaten data from being dropped.
    ''' </summary>
    Private Sub cmdPoolUC_Click(sender As Object, e As EventArgs) Handles cmdPoolUC.Click
        If AllowedChange() Then
            If cmdPoolUC.Tag Is Nothing Then
                LoadTreeFmsBaum()
                cmdPoolUC.Text = "Stammdaten"

                LoadNichtzugewiesene()
                splMain.Panel2.Controls.Clear()
                splMain.Panel2.Visible = True
                LoadBerechtigung()

            Else
                'Liste Neu befüllen
                m_dt = New DataTable
                ' m_dt was replaced just before, because LoadTreeStammdaten adds its columns to
                ' whatever table m_dt holds.
                LoadTreeStammdaten()
                LoadTreeDaten()
                cmdPoolUC.Tag = Nothing
                cmdPoolUC.Text = "Projekt-Gebäudepool"

                TreeNichtzugewieseneProjekte.Nodes.Clear()

                splMain.Panel2.Controls.Clear()
                splMain.Panel2.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the project tree. The group level picks the query: levels 600, 700 and 900 get
    ''' their own SQL, all others the default; when 700 or 900 find no project numbers the query
    ''' stays empty and no node is built from it. Rows become FmsNodes linked by ParentId, and under
    ''' each node of class 2 the project rows of its RKV_KEY are added as ProjektNodes, filtered by
    ''' category and, for level 600, by PNR. Tag "1" marks the project view for cmdPoolUC_Click and
    ''' trv1_AfterSelect.
    ''' </summary>
    Private Sub LoadTreeFmsBaum()
        Try
            cmdPoolUC.Tag = "1"
            'Haengt vom Gruppenlevel ab. 
            m_ListProjektsplaene.Clear()
            ' The loaded-folder lists refer to nodes about to be replaced.
            m_ListProjektsarchiv.Clear()

            ' The empty pnr column gives every query variant the column that the level 600 filter
            ' below reads.
            Dim SQL_Projektliste As String = "select *,'' as pnr from fmsproject where classid in (31,30,2) order by nameSort"

            'Projektleiteransicht. Angezeigt werden alle Projekte, auf denen der Projektleiter auf t_objekt.CAFM_betr hinerlegt ist.
            If m_SecPolicy.GroupLevel = 600 Then
                ' Level 600 joins each row to the responsible numbers of its objects, resolved by
                ' dbo.ResolvePNRs, and shows class 2 rows only where charindex finds the user's
                ' PNR in that list; classes 30 and 31 always appear. The PNR has its quotes
                ' doubled before it goes into the literal.
                SQL_Projektliste = "SELECT distinct fmsProject.*, T_LIEGENSCHAFT.SapNr,b.CAFM_BETR as pnr  FROM fmsProject LEFT JOIN T_LIEGENSCHAFT ON fmsProject.RKV_key = T_LIEGENSCHAFT.LIEGID " & vbNewLine
                SQL_Projektliste += " left join (select liegid,dbo.ResolvePNRs(cafm_betr,';') as cafm_betr from T_OBJEKT) b  on  RKV_key = b.LIEGID  " & vbNewLine
                SQL_Projektliste = SQL_Projektliste & " where classid in (31,30) or (classid=2 and charindex('" & Replace(m_pnr, "'", "''") & "',b.cafm_betr) > 0)  ORDER BY fmsProject.NAMESORT" & vbNewLine
            End If

            Dim strprojektnrexp As String = String.Empty

            'Eingeschränkter Bauleiter.
            If (m_SecPolicy.GroupLevel = 700) Then
                ' Level 700 looks up the project numbers for the current user's own PNR.
                Dim pnrList As New List(Of String)
                pnrList.Add(DRARALIOSecurityProvider.CurrentUser.PNR)
                Dim projektIds As List(Of String) = SelectProjectIdsFromBauleiterPNRs(m_datasource, pnrList)
                If projektIds.Count > 0 Then
                    ' Builds a quoted SQL list with each quote doubled, for example A1 and B'2
                    ' give 'A1','B''2'. The same list later goes to Dblayer.GetProjektdaten.
                    strprojektnrexp = "'" & Join(projektIds.Select(Function(p) Replace(p, "'", "''")).ToArray(), "','") & "'"
                    SQL_Projektliste = "select *,'' as pnr from fmsproject " & vbNewLine
                    ' The join on the first six characters of both keys yields one row per
                    ' matching project, so a node can appear several times; the node loop below
                    ' keeps the first.
                    SQL_Projektliste = SQL_Projektliste & "left join T_BAUP_PROJEKTDATEN as pd on left(fmsProject.RKV_KEY ,6)=left(pd.RKV_ID,6)" & vbNewLine
                    SQL_Projektliste = SQL_Projektliste & "where classid in (31,30,2) and (pd.Projektnr in (" & strprojektnrexp & ") or classid in (30,31))" & vbNewLine
                    SQL_Projektliste = SQL_Projektliste & "order by nameSort" & vbNewLine
                Else
                    SQL_Projektliste = ""
                End If
            End If

            'Referatsleiter
            If (m_SecPolicy.GroupLevel = 900) Then

                'Projekbetreuer Ansicht. Angezeigt werden alle Projekte, auf denen der Projektbetreuer hilfsschlüssel "Bau" hinerlegt ist.
                Dim lBauleiterPNRs As List(Of String) = TORTERIO.BLL.FMProjektLayer.GetBauleiterPNRsFromRefLtg(m_datasource, DRARALIOSecurityProvider.CurrentUser.PNR)

                ' Level 900 takes the Bauleiter PNRs that GetBauleiterPNRsFromRefLtg returns for
                ' the user's PNR, then their project numbers; an empty result at either step
                ' leaves the query empty.
                If lBauleiterPNRs.Count > 0 Then
                    Dim projektIds As List(Of String) = SelectProjectIdsFromBauleiterPNRs(m_datasource, lBauleiterPNRs)
                    If projektIds.Count > 0 Then
                        strprojektnrexp = "'" & Join(projektIds.Select(Function(p) Replace(p, "'", "''")).ToArray(), "','") & "'"
                        SQL_Projektliste = "select *,'' as pnr from fmsproject " & vbNewLine
                        SQL_Projektliste = SQL_Projektliste & "left join T_BAUP_PROJEKTDATEN as pd on left(fmsProject.RKV_KEY ,6)=left(pd.RKV_ID,6)" & vbNewLine
                        SQL_Projektliste = SQL_Projektliste & "where classid in (31,30,2) and (pd.Projektnr in (" & strprojektnrexp & ") or classid in (30,31))" & vbNewLine
                        SQL_Projektliste = SQL_Projektliste & "order by nameSort" & vbNewLine
                    Else
                        SQL_Projektliste = ""
                    End If
                Else
                    SQL_Projektliste = ""
                End If
            End If

            Dim dt As DataTable
            If SQL_Projektliste <> String.Empty Then
                ' dt stays Nothing when the query is empty, which only levels 700 and 900 produce;
                ' the build below then skips the rows.
                dt = m_datasource.RunQuery(SQL_Projektliste)
            End If

            'Berechtigung                

            If m_SecPolicy.GroupLevel <= 100 Then 'Admin oder Read-only User
                ' Levels up to 100 keep every row.
                m_dt = dt ' Alle Projekte
            ElseIf m_SecPolicy.GroupLevel = 500 Then 'Projektcontroller
                'Alle Projekte für die er Leserechte hat
                Dim arr As New ArrayList
                ' Level 500 checks read rights per row's RKV_KEY. Rows without rights are
                ' collected first and removed after the loop, because removing rows while For Each
                ' walks the same collection throws; a row whose check throws is kept.
                For Each dr As DataRow In dt.Rows
                    Try
                        Dim secpol As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, dr.Item("RKV_KEY"))
                        If secpol.AllowRead = False Then
                            arr.Add(dr)
                        End If
                    Catch ex As Exception

                    End Try
                Next
                For Each dr As DataRow In arr
                    dt.Rows.Remove(dr)
                Next

                m_dt = dt

            ElseIf m_SecPolicy.GroupLevel >= 600 Then 'Projektleiter
                ' Levels 600 and up keep every row here; level 600 filters its projects further
                ' down by PNR.
                m_dt = dt 'Liegenschaft aus Projektauswahl

            End If

            'Tree neu aufbauen
            m_fmsNodes.Clear()
            ' Clearing the tree view detaches the old nodes before new ones are built.
            Me.trv1.Nodes.Clear()

            If SQL_Projektliste <> String.Empty Then
                Dim dr As DataRow
                For Each dr In m_dt.Rows
                    ' A duplicate ID keeps the first row's node.
                    Dim Node As FmsNode = New FmsNode(dr("ID"), dr("ParentId"), dr)
                    If m_fmsNodes.ContainsKey(Node.ID) = False Then
                        m_fmsNodes.Add(Node.ID, Node)
                    End If
                Next

                'Projekte laden, Achtung - FmsNode ID und LiegH_ID müssen verschiedene Werte haben! z.B. + *5
                Dim dtProjektdaten As DataTable = Dblayer.GetProjektdaten(m_datasource, strprojektnrexp)

                ' The project rows were fetched once for all nodes just before. A node with PID 0
                ' becomes the root; every other node is attached to its parent unless its RKV_KEY
                ' is the excluded key or its parent was not loaded.
                For Each Node As FmsNode In m_fmsNodes.Values
                    If Node.PID = 0 Then 'nur bei top level
                        m_ParentNode = Node
                    End If
                    If Node.Row.Item("RKV_KEY") <> RKV_Key_Exclude AndAlso m_fmsNodes.ContainsKey(Node.PID) Then


                        'Wichtig für Kostenübersicht
                        Node.Tag = Node.Row.Item("RKV_KEY")
                        ' The RKV_KEY in Tag is read by trv1_AfterSelect as the project key and
                        ' path, and by trv1_DragDrop as the rkv_id of an inserted project.
                        m_fmsNodes(Node.PID).Nodes.Add(Node)

                        'Projekte laden
                        If Node.Row.Item("Classid") = 2 Then
                            ' Only class 2 nodes receive ProjektNodes, one per project row whose
                            ' rkv_ID equals the node's RKV_KEY.
                            Dim RKVID As String = Node.Row.Item("RKV_KEY")
                            Dim count As Integer = dtProjektdaten.Select("rkv_ID='" & RKVID & "'").Length
                            If count > 0 Then
                                Dim rows() As DataRow = dtProjektdaten.Select("rkv_ID='" & RKVID & "'")
                                For iCount As Integer = 0 To count - 1
                                    ' The Name autoid-index keeps names unique under the node, and
                                    ' trv1_AfterSelect and trv1_AfterCheck read the autoid back
                                    ' from the part before "-".
                                    Dim Node2 As New ProjektNode(rows(iCount)("autoid") & "-" & iCount, rows(iCount)("Projektname").ToString, rows(iCount)("Projektnr"))
                                    Node2.Tag = RKVID
                                    'Auswahl nach Kategorie. 
                                    If m_SecPolicy.GroupLevel <= 100 OrElse m_SecPolicy.GroupLevel = 500 OrElse m_SecPolicy.GroupLevel >= 700 Then
                                        ' With the placeholder -1 every project is added;
                                        ' otherwise a project is added only when
                                        ' t_baup_kategorieprojekt has a row for its autoid, the
                                        ' chosen category and the chosen subcategory, so with the
                                        ' subcategory still at -1 the query asks for lookupid -1.
                                        If cmbKategorie.SelectedValue = -1 Then 'Keine Kategorie Auswahl
                                            m_fmsNodes(Node.ID).Nodes.Add(Node2)
                                        Else
                                            'Prüfung ob in Kategorieprojekt vorhanden
                                            Dim sqlkat As String = "select autoid from t_baup_kategorieprojekt where projektid=" & rows(iCount)("autoid") & " and kategorieid=" & cmbKategorie.SelectedValue
                                            sqlkat = sqlkat & " and lookupid=" & cmbUnterKat.SelectedValue
                                            Dim dtkatprojekt As DataTable = m_datasource.RunQuery(sqlkat)
                                            If dtkatprojekt.Rows.Count > 0 Then
                                                m_fmsNodes(Node.ID).Nodes.Add(Node2)
                                            End If
                                        End If
                                    ElseIf m_SecPolicy.GroupLevel = 600 Then 'Projektleiter - hier wird nach PNR zugeordneten Projekten gefiltert
                                        ' Level 600 adds a project only when the node's resolved
                                        ' pnr list contains the user's PNR as a substring, then
                                        ' applies the same category test.
                                        If Not IsDBNull(Node.Row.Item("pnr")) AndAlso Node.Row.Item("pnr") <> String.Empty AndAlso Node.Row.Item("pnr").ToString.Contains(m_pnr) Then
                                            Try
                                                'Prüfung ob in Kategorieprojekt vorhanden
                                                If cmbKategorie.SelectedValue = -1 Then 'Keine Kategorie Auswahl
                                                    m_fmsNodes(Node.ID).Nodes.Add(Node2)
                                                Else
                                                    Dim sqlkat As String = "select autoid from t_baup_kategorieprojekt where projektid=" & rows(iCount)("autoid") & " and kategorieid=" & cmbKategorie.SelectedValue
                                                    sqlkat = sqlkat & " and lookupid=" & cmbUnterKat.SelectedValue
                                                    Dim dtkatprojekt As DataTable = m_datasource.RunQuery(sqlkat)
                                                    If dtkatprojekt.Rows.Count > 0 Then
                                                        m_fmsNodes(Node.ID).Nodes.Add(Node2)
                                                    End If
                                                End If

                                            Catch ex As Exception
                                                MsgBox("Fehler beim hinzufügen. 1" & ex.Message)
                                            End Try
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            If m_ParentNode IsNot Nothing Then
                Try
                    Me.trv1.Nodes.Add(m_ParentNode)
                Catch ex As Exception
                    MsgBox("Fehler beim hinzufügen. 3" & ex.Message)
                End Try

            End If

            ' Checkboxes are on in the project view so projects can be marked for the report.
            Me.trv1.CheckBoxes = True

            ' Empty FmsNodes are pruned only for levels 100, 600, 700 and 900; other levels keep
            ' nodes without projects.
            If m_SecPolicy.GroupLevel = 600 OrElse m_SecPolicy.GroupLevel = 700 OrElse m_SecPolicy.GroupLevel = 900 OrElse m_SecPolicy.GroupLevel = 100 Then
                LeereKnotenEntfernen(trv1.Nodes)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Laden des Trees" & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    'Suche einen bestimmten Node, setzen auf diesen (tried markieren, expandieren, goto projekt)
    Private Sub FindKnoten()
        ' Starts the recursive search at the top-level nodes; each match it selects raises
        ' trv1_AfterSelect.
        Try
            'Durchsuche alle Knoten nach einen bestimmten Knoten
            Call FindKnotenRekursion(trv1.Nodes)
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    'Sucht alle Knoten rekursiv
    Private Sub FindKnotenRekursion(ByVal trv As TreeNodeCollection)   ' rekursive Ausgabe eines Baumes n.Text

        ' Every node whose text equals p_Projektname is expanded and selected in depth-first
        ' order, so the last match keeps the selection.
        Try
            Dim tn As TreeNode
            For Each tn In trv  'alle Unternodes durchgehen
                If tn.Text = p_Projektname Then 'Projekt gefunden
                    tn.Expand()
                    trv1.SelectedNode = tn
                End If
                If tn.Nodes.Count > 0 Then
                    Call FindKnotenRekursion(tn.Nodes) ' rekursiv die Unterelemente durchlaufen
                End If
            Next
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Removes each FmsNode that has no children when the walk reaches it, at any depth;
    ''' ProjektNodes and plain nodes stay. Nodes are collected first and removed after the loop, so
    ''' the collection being walked is not changed under it. Emptiness is judged before a node's
    ''' children are pruned, so a parent whose only children were empty FmsNodes stays, now
    ''' childless.
    ''' </summary>
    Private Sub LeereKnotenEntfernen(trv As TreeNodeCollection)
        Try
            Dim al As ArrayList = New ArrayList
            For Each n As TreeNode In trv
                If n.Nodes.Count > 0 Then
                    LeereKnotenEntfernen(n.Nodes)
                Else
                    ' The class name decides, so only FmsNode itself is removed, not a subclass.
                    If n.GetType.Name = "FmsNode" Then
                        al.Add(n)
                    End If
                    LeereKnotenEntfernen(n.Nodes)
                End If
            Next

            For Each n As TreeNode In al
                ' The node is detached from whatever parent it has.
                n.Remove()
            Next
        Catch ex As Exception
            MsgBox("Fehler " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    'Geht über Projektzuweisungen
    Public Shared Function SelectProjectIdsFromBauleiterPNRs(ds As TORTERIODataSource, PNRs As List(Of String)) As List(Of String)

        ' Returns the distinct project numbers linked to any of the given PNRs, from two sources
        ' joined by UNION: T_BAUP_PROJEKTDATEN rows whose Projektleiter with ";" removed equals a
        ' PNR, and SAP projects starting with UH whose responsible number, padded to eight digits,
        ' has a PNR as its first seven characters.
        Dim result As New Dictionary(Of String, String)
        Dim PNRsexp As String = "'" & Join(PNRs.Select(Function(p) Replace(p, "'", "''")).ToArray(), "','") & "'"

        Dim sql As String = "select distinct projektnr from" & vbNewLine
        sql = sql & "(" & vbNewLine
        sql = sql & " select projektnr from T_BAUP_PROJEKTDATEN where replace(Projektleiter,';','') in (" & PNRsexp & ")" & vbNewLine
        sql = sql & " union" & vbNewLine
        ' For example veranw_pnr 1234567 becomes "01234567" and its first seven characters
        ' "0123456" must be one of the PNRs; the project number is the projektdefinition from its
        ' fourth character on, up to 18 characters.
        sql = sql & " select SUBSTRING(projektdefinition,4,18) as projektnr from T_BAUP_SAP_PROJEKTE where Left(RIGHT('00000000' + convert(varchar,veranw_pnr),8),7) in (" & PNRsexp & ") " & vbNewLine
        sql = sql & " and Projektdefinition like 'UH%'" & vbNewLine
        sql = sql & ") as xxx order by projektnr" & vbNewLine

        Dim dt As DataTable = ds.RunQuery(sql)

        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                ' The dictionary drops any repeats; a query with no rows returns an empty list.
                If Not result.ContainsKey(dr("projektnr")) Then
                    result.Add(dr("projektnr"), String.Empty)
                End If
            Next
        End If

        Return result.Keys.ToList()

    End Function


    'Liste der Projekt-Ids je Node rekursiv aufbauen 
    Private Sub GetProjektIdsFromNode(Node As TreeNode, ProjektIds As List(Of String))
        ' Collects depth first the ProjektNr of the node and of every ProjektNode below it; those
        ' are project numbers, which GetKnotenuebersichtByProjIds receives.
        If (TypeOf Node Is ProjektNode) Then
            Dim PN As ProjektNode = DirectCast(Node, ProjektNode)
            ProjektIds.Add(PN.ProjektNr)
        End If

        For Each n As TreeNode In Node.Nodes
            GetProjektIdsFromNode(n, ProjektIds)
        Next
    End Sub

    '*************************************************************************************************************************************************************************************************************
    'Treeview für Projekt nicht zugewiesene
    '*************************************************************************************************************************************************************************************************************
    Private Sub LoadNichtzugewiesene()

        Try
            ' Lists the SAP projects whose number, the projektdefinition from its fourth
            ' character, has no row in t_baup_projektdaten yet; DISTINCT applies to number and
            ' description together, so one number with two descriptions yields two nodes.
            TreeNichtzugewieseneProjekte.Nodes.Clear()

            Dim SQL_Nichtzugewiesene As String = "select distinct substring(projektdefinition,4,LEN(projektdefinition)) as anzeige,projektbezeichnung from t_baup_sap_projekte " & vbNewLine
            SQL_Nichtzugewiesene = SQL_Nichtzugewiesene & " where substring(projektdefinition, 4, Len(projektdefinition))  not in ( select projektnr from t_baup_projektdaten  )" & vbNewLine
            Dim dt As DataTable = m_datasource.RunQuery(SQL_Nichtzugewiesene)

            For Each r As DataRow In dt.Rows
                ' The node Name carries the project number. trv1_DragDrop writes it back
                ' as projektnr.
                TreeNichtzugewieseneProjekte.Nodes.Add(r("anzeige"), r("projektbezeichnung").ToString)
            Next

        Catch ex As Exception
        End Try
    End Sub

    Private Sub TreeNichtzugewieseneProjekte_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TreeNichtzugewieseneProjekte.ItemDrag
        ' Only level 100 or below with write access starts a drag, the same rule that enables the
        ' side tree in LoadBerechtigung; the dragged TreeNode itself is the payload.
        If (m_SecPolicy.AllowWrite) AndAlso (m_SecPolicy.GroupLevel <= 100) Then
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Accepts the drag only when the payload is a TreeNode, the format DoDragDrop uses for a node
    ''' from the side tree.
    ''' </summary>
    Private Sub trv1_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles trv1.DragEnter

        'See if the data should be allowed to go to this control
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            'Data is the correct type, so allow it
            e.Effect = DragDropEffects.Move
        Else
            'Otherwise don't allow
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Sub trv1_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles trv1.DragOver

        'See if the data should be allowed to go to this control
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            'Data is the correct type, so allow it
            Dim tree As TreeView = CType(sender, TreeView)

            'Highlight the node that will receive the drop
            Dim pos As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            ' Over empty space GetNodeAt gives Nothing, the selection is cleared, the parent walk
            ' ends at once and Move is shown, yet trv1_DragDrop accepts no Nothing target.
            Dim hoverNode As TreeNode = tree.GetNodeAt(pos)
            ' Setting SelectedNode raises AfterSelect, so detail panels load while the user
            ' hovers. The selection that remains is the drop target read in
            ' trv1_DragDrop. The parent walk refuses a drop onto the dragged node itself
            ' or one of its descendants.
            If tree.SelectedNode IsNot hoverNode Then
                tree.SelectedNode = hoverNode
                Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                While hoverNode IsNot Nothing
                    If hoverNode Is draggedNode Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    hoverNode = hoverNode.Parent
                End While
            End If

            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Sub trv1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles trv1.DragDrop

        'See if the data should be allowed to go to this control
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            'Data is the correct type, so allow it
            Dim tree As TreeView = CType(sender, TreeView)

            'Determine which node is being dragged
            Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            'HACK - determine which node is the parent
            Dim hoverNode As TreeNode = CType(sender, TreeView).SelectedNode

            ' The drop target is the tree's SelectedNode, which trv1_DragOver moves to
            ' the hovered node. A drop is accepted only on an FmsNode at level 3, or on a
            ' level-2 node whose next visible node is a ProjektNode or which has no children.
            ' Any other target drops silently with no database change.
            If hoverNode IsNot Nothing AndAlso ((hoverNode.GetType.Name = "FmsNode" AndAlso hoverNode.Level = 3 AndAlso hoverNode.GetType.Name = "FmsNode") OrElse (hoverNode.Level = 2 AndAlso ((hoverNode.NextVisibleNode IsNot Nothing AndAlso hoverNode.NextVisibleNode.GetType.Name = "ProjektNode") OrElse hoverNode.Nodes.Count = 0))) Then


                ' The dragged node's Name is the project number, its Text the description, and the
                ' target's Tag the RKV_KEY; each value has its quotes doubled, for example A'B
                ' becomes A''B.
                Dim SQL_Insert_Projekt As String = "insert into t_baup_projektdaten (projektnr,rkv_id,projektname) values('" & Replace(draggedNode.Name, "'", "''") & "','" & Replace(CStr(hoverNode.Tag), "'", "''") & "','" & Replace(draggedNode.Text, "'", "''") & "')"
                m_datasource.ExcecuteNonQuery(SQL_Insert_Projekt)

                ' Moving the node only shows the drop at once; LoadTreeFmsBaum then rebuilds the
                ' tree from the database, and LoadNichtzugewiesene no longer lists the project now
                ' that it has a row.
                draggedNode.Remove()
                If hoverNode Is Nothing Then
                    tree.Nodes.Add(draggedNode)
                Else
                    hoverNode.Nodes.Add(draggedNode)
                End If
                draggedNode.EnsureVisible()
                tree.SelectedNode = draggedNode

                'Treeview neu laden
                LoadTreeFmsBaum()
                cmdPoolUC.Text = "Stammdaten"

                ' setTreenode finds the new ProjektNode by text, which matches because the
                ' inserted projektname is the dragged node's text.
                LoadNichtzugewiesene()
                'Selektierten Node wieder setzen. 
                setTreenode(trv1, trv1.Nodes(0), draggedNode.Text)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Searches depth first below n, without comparing n itself, and selects a node whose text
    ''' equals selectednode. Exit Sub ends only the current level: after a deeper match the caller's
    ''' loop goes on, so a later match among the caller's remaining nodes replaces the selection.
    ''' </summary>
    Public Shared Sub setTreenode(trv As TreeView, n As TreeNode, selectednode As String)   ' rekursive Ausgabe eines Baumes n.Text
        Dim tn As TreeNode
        For Each tn In n.Nodes
            If selectednode = tn.Text Then
                tn.Expand()
                trv.SelectedNode = tn
                Exit Sub
            End If
            setTreenode(trv, tn, selectednode)
        Next

    End Sub

    'Globale Funktion zum hinzufügen von Textboxspalten in Datagrid
    Public Shared Sub AddTextboxColumnToDG(dg As System.Windows.Forms.DataGridView, Spaltenname As String, Headertext As String, Datenfeldname As String, maxlenght As Integer, Spaltenbreite As Integer, Optional auffuellen As System.Windows.Forms.DataGridViewAutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None, Optional onlyread As Boolean = False, Optional Visible As Boolean = True, Optional FormatStyle As String = "", Optional Ausrichtung As System.Windows.Forms.DataGridViewContentAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)


        ' Adds a bound text column; MaxInputLength caps what a user can type in its cells, and a
        ' Format is set only when given so the default stays otherwise.
        Dim objColDescription As New DataGridViewTextBoxColumn()
        objColDescription.MaxInputLength = maxlenght
        objColDescription.Width = Spaltenbreite
        objColDescription.Name = Spaltenname
        objColDescription.HeaderText = Headertext
        objColDescription.DataPropertyName = Datenfeldname
        ' The cast goes by number; both enums give the same value to the same name, for example
        ' Fill is 16 in each, so None maps to None.
        objColDescription.AutoSizeMode = CType(auffuellen, Windows.Forms.DataGridViewAutoSizeColumnMode) 'Spalten Auto auffüllen
        objColDescription.ReadOnly = onlyread
        objColDescription.Visible = Visible
        If FormatStyle <> String.Empty Then
            objColDescription.DefaultCellStyle.Format = FormatStyle 'je nachdem ob zahl,Datum oder Text
        End If
        objColDescription.DefaultCellStyle.Alignment = Ausrichtung
        dg.Columns.Add(objColDescription)
    End Sub

    ''' <summary>
    ''' Adds an unbound image column named colDelete showing the delete icon, 30 pixels wide, with
    ''' an empty header.
    ''' </summary>
    Public Shared Sub dgAddDeleteColumn(dg As System.Windows.Forms.DataGridView)
        Dim delImgCol As New DataGridViewImageColumn()
        delImgCol.Image = My.Resources.i_del
        delImgCol.Name = "colDelete"
        delImgCol.Width = 30
        delImgCol.HeaderText = ""
        dg.Columns.Add(delImgCol)
        ' On Mono an unbound image cell would show the missing-image sign instead of the icon, so
        ' ShowColumnImages fills it in.
        ShowColumnImages(dg)
    End Sub

    ''' <summary>
    ''' Same as dgAddDeleteColumn with the edit icon and the name colEdit.
    ''' </summary>
    Public Shared Sub dgAddEditColumn(dg As System.Windows.Forms.DataGridView)
        Dim delEditCol As New DataGridViewImageColumn()
        delEditCol.Image = My.Resources.i_edit
        delEditCol.Name = "colEdit"
        delEditCol.Width = 30
        delEditCol.HeaderText = ""
        dg.Columns.Add(delEditCol)
        ShowColumnImages(dg)
    End Sub

    ''' <summary>
    ''' For a grid's EditingControlShowing: Mono commits a combo box cell's displayed text instead of
    ''' its value, as .NET does, so the value is written when it is chosen.
    ''' </summary>
    Public Shared Sub dgCommitChosenValue(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
        Dim cb = TryCast(e.Control, ComboBox)
        If cb Is Nothing Then Return
        ' The grid reuses its editing control for later cells, so removing before adding keeps one
        ' subscription instead of gaining one more per edit.
        RemoveHandler cb.SelectionChangeCommitted, AddressOf ValueChosen
        AddHandler cb.SelectionChangeCommitted, AddressOf ValueChosen
    End Sub
    ''' <summary>
    ''' Writes the combo's SelectedValue into the current cell, ends the edit on the grid's data
    ''' source so the row takes the value, then cancels the cell edit so the displayed text is not
    ''' committed over it.
    ''' </summary>
    Private Shared Sub ValueChosen(sender As Object, e As EventArgs)
        Dim dg = DirectCast(sender, DataGridViewComboBoxEditingControl).EditingControlDataGridView
        dg.CurrentCell.Value = DirectCast(sender, ComboBox).SelectedValue
        dg.BindingContext(dg.DataSource).EndCurrentEdit()
        dg.CancelEdit()
    End Sub

    ''' <summary>
    ''' Mono draws its missing-image sign in an image cell without a value; .NET draws the column's
    ''' Image there, as the grid does with this handler (once per grid, after the grid's own).
    ''' </summary>
    Private Shared Sub ShowColumnImages(dg As DataGridView)
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        ' Removing before adding keeps one handler per grid when several image columns are added.
        RemoveHandler dg.CellFormatting, AddressOf ColumnImage
        AddHandler dg.CellFormatting, AddressOf ColumnImage
    End Sub
    Private Shared Sub ColumnImage(sender As Object, e As DataGridViewCellFormattingEventArgs)
        Dim col = TryCast(DirectCast(sender, DataGridView).Columns(e.ColumnIndex), DataGridViewImageColumn)
        ' Only a cell of an image column without a value gets the column's Image; other cells are
        ' left as formatted.
        If col IsNot Nothing AndAlso e.Value Is Nothing Then e.Value = col.Image
    End Sub

    ''' <summary>
    ''' Adds a bound link column with the same sizing, read-only and visibility options as
    ''' AddTextboxColumnToDG.
    ''' </summary>
    Public Shared Sub dgAddLinkColumn(dg As System.Windows.Forms.DataGridView, Spaltenname As String, Headertext As String, Datenfeldname As String, Spaltenbreite As Integer, Optional auffuellen As System.Windows.Forms.DataGridViewAutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None, Optional onlyread As Boolean = False, Optional Visible As Boolean = True)
        Dim objcol As New System.Windows.Forms.DataGridViewLinkColumn()
        objcol.Width = Spaltenbreite
        objcol.Name = Spaltenname
        objcol.HeaderText = Headertext
        objcol.DataPropertyName = Datenfeldname
        objcol.AutoSizeMode = CType(auffuellen, Windows.Forms.DataGridViewAutoSizeColumnMode)
        objcol.ReadOnly = onlyread
        objcol.Visible = Visible
        dg.Columns.Add(objcol)

    End Sub

    'DataGrid Datumsfeld - bug 1121
    'Datumsspalten werden als normale Textfelder angezeigt und nur die Spalte CalendarColumn wird als Datumsfeld dargestellt und deshalb überschrieben 
    Public Shared Sub AddDatumColumnToDG(dg As System.Windows.Forms.DataGridView, Spaltenname As String, Headertext As String, Datenfeldname As String, Spaltenbreite As Integer, Optional auffuellen As System.Windows.Forms.DataGridViewAutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None, Optional onlyread As Boolean = False, Optional Visible As Boolean = True, Optional FormatStyle As String = "", Optional Ausrichtung As System.Windows.Forms.DataGridViewContentAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)

        ' Adds a bound CalendarColumn with the same options as AddTextboxColumnToDG, without an
        ' input length limit.
        Dim objColDescription As New CalendarColumn()
        objColDescription.Width = Spaltenbreite
        objColDescription.Name = Spaltenname
        objColDescription.HeaderText = Headertext
        objColDescription.DataPropertyName = Datenfeldname
        objColDescription.AutoSizeMode = CType(auffuellen, Windows.Forms.DataGridViewAutoSizeColumnMode)
        objColDescription.ReadOnly = onlyread
        objColDescription.Visible = Visible
        If FormatStyle <> String.Empty Then
            objColDescription.DefaultCellStyle.Format = FormatStyle
        End If
        objColDescription.DefaultCellStyle.Alignment = Ausrichtung
        dg.Columns.Add(objColDescription)
    End Sub

    'DataGrid Checkbox-Spalte - bug 1121
    Public Shared Sub dgAddCheckboxColumn(dg As System.Windows.Forms.DataGridView, Spaltenname As String, Headertext As String, Datenfeldname As String, Spaltenbreite As Integer, Optional auffuellen As System.Windows.Forms.DataGridViewAutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None, Optional onlyread As Boolean = False, Optional Visible As Boolean = True)

        ' Adds a bound checkbox column with the shared sizing, read-only and visibility options.
        Dim objColDescription As New DataGridViewCheckBoxColumn()
        objColDescription.Width = Spaltenbreite
        objColDescription.Name = Spaltenname
        objColDescription.HeaderText = Headertext
        objColDescription.DataPropertyName = Datenfeldname
        objColDescription.AutoSizeMode = CType(auffuellen, Windows.Forms.DataGridViewAutoSizeColumnMode)
        objColDescription.ReadOnly = onlyread
        objColDescription.Visible = Visible
        dg.Columns.Add(objColDescription)

    End Sub

    ''' <summary>
    ''' Returns False with a message naming the field when the text contains ' or #, True otherwise;
    ''' el must not be Nothing.
    ''' </summary>
    Public Shared Function TextboxEintrag(ByVal el As String, tbFeld As String) As Boolean

        If el.Contains("'") Or el.Contains("#") Then
            MsgBox(tbFeld & " darf keine Sonderzeichen beinhalten!", MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the text contains ' or #, showing the message only when asked. A Nothing
    ''' string throws inside the Try, after which the function ends with the Boolean default False.
    ''' </summary>
    Public Shared Function ContainsSonderzeichen(tstring As String, AusgabeFehlermeldung As Boolean) As Boolean

        Try
            If tstring.ToString.Contains("'") OrElse tstring.ToString.Contains("#") Then
                If AusgabeFehlermeldung Then
                    MsgBox("Keine Sonderzeichen eingeben.", MsgBoxStyle.Exclamation)
                End If

                Return True
            End If

            Return False
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Asks ucStammdaten whether its data may be left; if not, shows a note and returns False. An
    ''' exception returns the default False without a message.
    ''' </summary>
    Public Shared Function AllowedChange() As Boolean

        Try
            If ucStammdaten.DarfgewechseltWerden Then
                Return True
            Else
                MsgBox("Daten sind noch nicht gespeichert.", MsgBoxStyle.Information, "Information")
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function



    'Lese Brutto Fläche aus entsprechenden Tabellen-Flächen heraus, wenn Fasdaten nicht vorhanden sind
    't_items_area hat Vorrang. 
    Shared Function GetBruttoFlaeche(ds As TORTERIODataSource, tliegid As String) As Double

        ' Sums the expression from the resource sqlFuerBruttoFlaeche over t_items_area rows with
        ' gewerk_id 61 and no end_date whose first six rkv_id characters equal tliegid, so a
        ' longer tliegid matches nothing; an exception returns 0.
        Try
            Dim flaeche As Double = 0.0

            Dim strbrutto As String = "select " & My.Resources.sqlFuerBruttoFlaeche & " as summe from t_items_area where gewerk_id = 61  and end_date is null and left(rkv_id,6)='" & Replace(tliegid, "'", "''") & "'"
            Dim dt As DataTable = ds.RunQuery(strbrutto)
            For Each r As DataRow In dt.Rows
                If Not r Is Nothing AndAlso Not IsDBNull(r("summe")) Then
                    ' The dot is replaced by a comma before CDbl, which parses with the current
                    ' culture, so the text is read as intended under a culture with a decimal
                    ' comma: "12.5" becomes "12,5" and then 12.5.
                    flaeche += CDbl(r("summe").ToString.Replace(".", ","))
                End If
            Next
            Return flaeche
        Catch ex As Exception
        End Try


    End Function


    'Liegenschaftsfläche für FMS-Baum
    Shared Function GetNettoFlaeche(ds As TORTERIODataSource, tliegid As String, Luftraum As Boolean) As Double

        ' Sums room areas of rows whose rkv_id begins with tliegid; with Luftraum the air-space
        ' sum arrives as its own row and is added too. A SUM over no rows gives NULL, which the
        ' loop skips, so a key with no rooms yields 0; an exception also returns 0.
        Try
            Dim flaeche As Double = 0.0

            Dim sqlnetto As String 'wird mit union ergänzt um flaechen von Objektestrichaltigen Liegenschaften zu bekommen (Räume nicht in Qrr_raum,sondern Estrich)
            If Luftraum = True Then
                sqlnetto = "select sum(flaeche) as summe from qrr_raum where left(rkv_id,6) = '" & Replace(tliegid, "'", "''") & "'"
                ' UNION ALL keeps both rows, also when both sums are equal. Example: 100 and
                ' 100 give 200. The second select takes the column name "summe" from the first.
                sqlnetto += " union all select sum(convert( float,flaeche)) from qrr_luftraum where left(rkv_id,6) = '" & Replace(tliegid, "'", "''") & "'"
            Else
                sqlnetto = "select sum(flaeche) as summe from qrr_raum where left(rkv_id,6) = '" & Replace(tliegid, "'", "''") & "'"
            End If

            Dim dt As DataTable = ds.RunQuery(sqlnetto)
            For Each r As DataRow In dt.Rows
                If Not r Is Nothing AndAlso Not IsDBNull(r("summe")) Then
                    ' Same decimal-comma conversion as in GetBruttoFlaeche.
                    flaeche += CDbl(r("summe").ToString.Replace(".", ","))
                End If
            Next
            Return flaeche
        Catch
        End Try

    End Function
    '----------------------------------------------------------------------------------------

    Private Sub CheckUncheckNode(ParentNode As FmsNode, Mode As Integer)
        ' Damit alle Unternodes markiert werden

        For Each n As TreeNode In ParentNode.Nodes
            ' Mode 0 checks, 1 unchecks and 2 toggles every node below ParentNode. A state is set
            ' only when it differs, so unchanged nodes raise no AfterCheck. ProjektNodes are not
            ' descended into; other nodes with children are.
            Select Case Mode
                Case 0 'Check
                    If Not n.Checked Then n.Checked = True
                Case 1 'Uncheck
                    If n.Checked Then n.Checked = False
                Case 2 'Toggle
                    If n.Checked Then n.Checked = False Else n.Checked = True
            End Select

            If n.GetType.Name <> "ProjektNode" Then
                If n.Nodes.Count > 0 Then
                    Me.CheckUncheckNode(DirectCast(n, FmsNode), Mode)
                End If
            End If
        Next

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs)
        ' Opens the plug-in's topic in the compiled help file.
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Projektmanagement.chm::/Projektmanagement.htm#ProjektUeberschrift")
    End Sub

    Private Sub cmdReport_Click(sender As Object, e As EventArgs)
        Try


            'Pr_Auswahl: auswahl erzeugen, die befüllt wird mit ausgewählten projektnummern
            Dim projektauswahl As String = "" 'temp, nur ausgewählte projekte


            ' SelectedProjekts becomes a comma list with a trailing comma, for example 100 and 200
            ' give "100,200,"; with none selected it stays empty.
            If SelectedProjekts.Count > 0 Then
                For Each proj As String In SelectedProjekts
                    projektauswahl = projektauswahl & proj & ","
                Next
            End If

            ' aufrufen Reportformular mit Übergabewerte
            Dim fProjekte As New FReport_Projekt(m_datasource, projektauswahl, m_dt_Daten)
            ' Closing the report form unchecks the tree, which through trv1_AfterCheck also
            ' removes the numbers from SelectedProjekts.
            AddHandler fProjekte.CloseWindow, Sub() UncheckNode()
            fProjekte.Show()
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub


    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        'Bug 1103 
        Try
            Dim frmReports As FReports = DirectCast(sender, FReports)
            Dim key As Guid = frmReports.ID

            ' A window closed by CloseAllReportWindows carries Tag "IGNORE" and is left in the
            ' map, because that method is still walking the map and clears it afterwards; removing
            ' here would change the map under its running loop.
            If m_ReportWindows.ContainsKey(key) AndAlso frmReports.Tag <> "IGNORE" Then
                m_ReportWindows.Remove(key)
            End If

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Closes and disposes every report window, then clears the map once the loop is done.
    ''' </summary>
    Private Sub CloseAllReportWindows()
        Try
            For Each aFReports As FReports In m_ReportWindows.Values
                aFReports.Tag = "IGNORE" 'closing flag
                aFReports.Close()
                aFReports.Dispose()
            Next
            m_ReportWindows.Clear()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateReportWindows()
        ' Every open report window gets the same values from the current selection: the RKV ids
        ' read with the argument NETTOFLAECHE and the floor ids split at commas.
        Dim FloorIdsIN As String() = ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn.Split(",")
        Dim RKVidsIN As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("NETTOFLAECHE")
        For Each aFReports As FReports In m_ReportWindows.Values
            'Update SelectedObjects
            aFReports.SelectedObjects = RKVidsIN
            aFReports.ObjectList = FloorIdsIN
        Next
    End Sub

    Private Sub ArrangeReportWindows(sender As Object, e As EventArgs)
        'Bug 1103 
        Dim frmReports As FReports = DirectCast(sender, FReports)

        Dim scr As Screen = Screen.FromHandle(frmReports.Handle)
        Dim WinWidth As Integer

        ' Splits the working area width of the first window's screen evenly and places the windows
        ' side by side from x 0; for example a 1920 pixel wide area and three windows give 640
        ' pixels each at x 0, 640 and 1280.
        WinWidth = CInt(scr.WorkingArea.Width / m_ReportWindows.Count)
        Dim index As Integer = 0

        For Each aFReports As Form In m_ReportWindows.Values
            aFReports.WindowState = FormWindowState.Normal
            aFReports.Location = New System.Drawing.Point(WinWidth * index, 0)
            aFReports.Size = New Size(WinWidth, scr.WorkingArea.Height)
            index += 1
        Next

    End Sub

    Private Sub MinimizeWindows(sender As Object, e As EventArgs)
        'Bug 1103 
        For Each aFReports As Form In m_ReportWindows.Values
            aFReports.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(sender As Object, e As EventArgs)
        'Bug 1103 
        For Each aFReports As Form In m_ReportWindows.Values
            aFReports.WindowState = FormWindowState.Normal
        Next
    End Sub

    Private Sub UpdateReportDataset(ByVal sender As Object, ByVal e As UpdateReportDataSetEventArgs)

    End Sub
    '-- end of FF reports

    Private Sub UncheckNode()
        ' Unchecks every node below the root through CheckUncheckNode; the root's own checkbox is
        ' left as it is. The first top-level node must be an FmsNode, as it is in both views.
        Dim n As FmsNode = DirectCast(trv1.Nodes(0), FmsNode)
        Call CheckUncheckNode(n, 1)
    End Sub

    ''' <summary>
    ''' Takes the active project's RootDWFPath when set and present, otherwise the
    ''' RKVView.FMSTree.LiegRootPath setting or its built-in default; returns an empty string if the
    ''' chosen folder does not exist or reading fails, logging only the failure.
    ''' </summary>
    Shared ReadOnly Property LiegRootPath() As String
        Get
            Try
                Dim rootpath As String = ""
                If (XMLProject.ActiveProject IsNot Nothing) Then
                    rootpath = XMLProject.ActiveProject.RootDWFPath
                End If

                If rootpath = String.Empty OrElse Not Directory.Exists(rootpath) Then

                    rootpath = PropertyService.Get(Of String)("RKVView.FMSTree.LiegRootPath", "L:\FM_View\BauH\Land")
                End If

                If Directory.Exists(rootpath) = True Then
                    Return rootpath
                End If
            Catch ex As Exception
                Call LogHandler.LogError(GetType(System.Windows.Forms.TreeNode), "LiegRootPath - Property evaluation failed.", ex)
            End Try
            Return String.Empty

        End Get
    End Property
    ''' <summary>
    ''' Runs the import in Dblayer.UpdateSAPnrLiegenschaft, then reloads the project tree, the side
    ''' tree and the rights as the load does; the success message appears only when nothing threw,
    ''' and a failure shows nothing.
    ''' </summary>
    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Try
            Dblayer.UpdateSAPnrLiegenschaft(m_datasource)
            'Treeview neu laden
            cmdPoolUC.Text = "Stammdaten"
            LoadTreeFmsBaum()
            LoadNichtzugewiesene()
            LoadBerechtigung()
            MsgBox("Import erfolgreich. ", MsgBoxStyle.Information)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdOffeneProjekte_Click(sender As Object, e As EventArgs) Handles cmdOffeneProjekte.Click
        ' Modal; Using disposes the form after the dialog closes.
        Using frm As New FOffeneProjekte(m_datasource, m_UID)
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub cmdProjektStammdaten_Click(sender As Object, e As EventArgs) Handles cmdProjektStammdaten.Click
        Try
            ' The form takes the control's own size before the control is added and docked to fill
            ' it.
            Using frm As New Form()
                frm.Icon = My.Resources.PlugInIcon
                frm.Text = "Projektstammdaten"
                Dim ctrl As New ucProjektstammdaten(m_datasource, m_SecPolicyProjektstammdaten, False)
                ctrl.Dock = DockStyle.Fill
                frm.Size = ctrl.Size
                frm.Controls.Add(ctrl)
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            LogHandler.ShowError(GetType(PMMain), "Fehler beim Öffnen des Formulars " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub OnSessionValueChanged(sender As Object, e As TORTERIO.SessionValueChangedEventArgs)

        ' Navigates to the project whose number the session value holds: selecting the root loads
        ' the overview control in the project view, resetting the category to the placeholder
        ' rebuilds the unfiltered tree if another category was chosen, and DoEvents lets pending
        ' messages run before the panel is searched.
        If e.Key = "Projekt_ShowProjekt" Then
            Dim msg As String = Nothing
            Try
                Dim OId As String = e.NewValue
                Dim oCtr As ucStammdaten = Nothing
                trv1.SelectedNode = trv1.Nodes(0)
                cmbKategorie.SelectedIndex = 0

                System.Windows.Forms.Application.DoEvents()
                For Each cfrm As Control In splMain.Panel2.Controls
                    If TypeOf cfrm Is ucStammdaten Then
                        oCtr = DirectCast(cfrm, ucStammdaten)
                        Exit For
                    End If
                Next


                If Not oCtr Is Nothing Then
                    Dim r As DataGridViewRow = Nothing
                    ' Finds the grid row whose colProjektnr equals the value ignoring case and
                    ' opens it by calling the control's click handler on the colProjektname cell;
                    ' no control or no row leads to the not-found message, and an exception shows
                    ' its full text.
                    For Each x As DataGridViewRow In oCtr.dgStamm.Rows
                        If x.Cells("colProjektnr").Value.ToString.ToLower = OId.ToLower Then
                            r = x
                            Exit For
                        End If
                    Next
                    If Not r Is Nothing Then
                        oCtr.dgStamm_CellContentClick(oCtr.dgStamm, New System.Windows.Forms.DataGridViewCellEventArgs(r.Cells("colProjektname").ColumnIndex, r.Index))
                    Else
                        msg = "Projekt konnte nicht gefunden werden!"
                    End If
                Else
                    msg = "Projekt konnte nicht gefunden werden!"
                End If

            Catch ex As Exception
                msg = ex.ToString

            End Try
            If msg IsNot Nothing Then
                MsgBox("Es konnte nicht zu dem gewünschten Element navigiert werden!" & vbCrLf & msg, MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub bMilestones_Click(sender As Object, e As EventArgs) Handles bMilestones.Click
        Try
            ' Opens the milestone dialog modally; a failure is shown with its message.
            Dim dlg As New wMileStones(m_datasource)
            dlg.ShowDialog()
        Catch ex As Exception
            LogHandler.ShowError(GetType(PMMain), "Fehler beim Öffnen der Meilensteine " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
End Class
