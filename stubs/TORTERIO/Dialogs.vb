' Stand-in for the host's dialogs and security (TORTERIO.BLL, .DRARALIO, .Persons, .Documents,
' .FmsTreeNodes): small windows that list real rows or files and return the user's choice;
' the report renderer is not rebuilt (FReports names the report and its parameters).
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    ''' <summary>A plain chooser: a grid of rows, a filter box, OK and Cancel.</summary>
    Public Class HostChooser
        Inherits Form
        Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .Name = "dgAuswahl"}
        Public ReadOnly FilterText As New TextBox With {.Dock = DockStyle.Top, .Name = "tbFilter"}
        Public ReadOnly OkButton As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK, .Name = "cmdOK"}

        Public Sub New(title As String, data As DataTable, multi As Boolean)
            Text = title : Width = 600 : Height = 450
            Grid.MultiSelect = multi
            Grid.DataSource = data
            Controls.Add(Grid) : Controls.Add(FilterText) : Controls.Add(OkButton)
            AcceptButton = OkButton
            AddHandler FilterText.TextChanged, Sub() data.DefaultView.RowFilter = DataGridFilterBox.TextFilter(data, FilterText.Text)
        End Sub

        Public Function SelectedValues(column As String) As List(Of String)
            Return Grid.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index).Select(Function(r) DirectCast(r.DataBoundItem, DataRowView)(column).ToString().Trim()).ToList()
        End Function
    End Class

    Public Class FDocFirmenAuswahl
        Inherits Form
        Public pFirmenID As Integer = -1
        Private ReadOnly m_Chooser As HostChooser

        Public Sub New(ds As TORTERIODataSource)
            m_Chooser = New HostChooser("Firma auswählen", ds.RunQuery("select autoid, firma from t_firmenverwaltung order by firma"), False)
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            Dim r = m_Chooser.ShowDialog()
            If r = DialogResult.OK AndAlso m_Chooser.Grid.SelectedRows.Count > 0 Then pFirmenID = CInt(m_Chooser.SelectedValues("autoid")(0))
            Return r
        End Function
    End Class

    Public Class FFirmaSelectAnsprechpartner
        Inherits Form
        Public p_AnsprechpartnerIDs As String = ""
        Private ReadOnly m_Chooser As HostChooser

        Public Sub New(ds As TORTERIODataSource, firmaId As Integer, ids As String)
            m_Chooser = New HostChooser("Ansprechpartner auswählen", ds.RunQuery("select autoid, ansprechperson, funktion, email, telefon from t_firmenverwaltung_ansprechpartner where firmenid=@id order by ansprechperson", ds.GetNewParameter("@id", firmaId)), True)
            ' The given contacts (ids "12;15;") start selected and stay the answer when the dialog is cancelled.
            p_AnsprechpartnerIDs = If(ids, "")
            AddHandler m_Chooser.Shown, Sub()
                                            For Each r As DataGridViewRow In m_Chooser.Grid.Rows
                                                r.Selected = (";" & p_AnsprechpartnerIDs).Contains(";" & DirectCast(r.DataBoundItem, DataRowView)("autoid").ToString() & ";")
                                            Next
                                        End Sub
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            Dim r = m_Chooser.ShowDialog()
            If r = DialogResult.OK Then p_AnsprechpartnerIDs = String.Concat(m_Chooser.SelectedValues("autoid").Select(Function(s) s & ";"))
            Return r
        End Function
    End Class
End Namespace

Namespace TORTERIO.BLL.Persons
    ''' <summary>The host's person picker: persons from t_fms_person; returns the chosen PNRs and names.</summary>
    Public Class PersonSelector
        Public Enum Berechtigung
            Berechtigung_Projekt = 1
            Berechtigung_Beteiligte = 10
        End Enum
        Public Enum FormContent
            DienstOhneIntern
            PersonCollection
            OnlyPersona
            Ma
            iPA
        End Enum
        Public Enum FormInitialState
            Ohne
            List
            Maximized
            IshWunschliste
            Former
        End Enum
        Public Enum ExternalActions
            EXTERNAL_ACTION_OK
            CustomButton
            NoDataGrid
            [Default]
            SearchOnly
        End Enum

        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Multi As Boolean
        Public Property PNRs As String
        Public Property Names As String

        Public Sub New(pnrs As String, berechtigung As Integer, ds As TORTERIODataSource, content As FormContent, state As FormInitialState, actions As ExternalActions, extra As Object)
            m_ds = ds
            Me.PNRs = pnrs
            m_Multi = (berechtigung <> 1)
        End Sub

        Public Function ShowSelector(owner As Object) As DialogResult
            Using f As New HostChooser("Person auswählen", m_ds.RunQuery("select pnr, rtrim(name) as name, rtrim(ident) as ident, dstnrzk from t_fms_person order by name"), m_Multi)
                Dim r = f.ShowDialog(TryCast(owner, IWin32Window))
                If r = DialogResult.OK AndAlso f.Grid.SelectedRows.Count > 0 Then
                    PNRs = String.Concat(f.SelectedValues("pnr").Select(Function(s) s & ";"))
                    Names = String.Concat(f.SelectedValues("name").Select(Function(s) s & ";"))
                    Return DialogResult.OK
                End If
                Return DialogResult.Cancel
            End Using
        End Function
    End Class
End Namespace

Namespace TORTERIO.BLL.Documents
    Public Class DocumentHelper
        ''' <summary>Starts the stored file of document docId with the program the system has for it.</summary>
        Public Shared Function OpenDocument(docId As Object, ds As TORTERIODataSource) As Process
            Dim r = ds.GetFirstRow("select path, name, ext from ixdoc where id=@id", ds.GetNewParameter("@id", CInt(docId)))
            If r Is Nothing Then Return Nothing
            Return PlugInLib.PlugInManager.StartFile(Path.Combine(r("path").ToString(), r("name").ToString()))
        End Function
    End Class
End Namespace

Namespace TORTERIO.BLL.FmsTreeNodes
    Public Enum cMPManagedIcons
        Normaler_Ordner
        Grundstueck
        Stockwerk
        Flurstueck
        Bundesland
        Geschoss
        Aussenplan
        Schnittelement
        Ansichtselement
        Sitzplan
        Unterrichtsplan
        Eingangsplan
        Projekt
        Aufmasspunkt
        Globus
    End Enum

    ''' <summary>A node of the host's FMS tree, built from a fmsproject row.</summary>
    Public Class FmsNode
        Inherits TreeNode
        Public Sub New(id As Integer, pid As Integer, row As DataRow)
            Me.ID = id : Me.PID = pid : Me.Row = row
            If row IsNot Nothing AndAlso row.Table.Columns.Contains("Name") Then Text = row("Name").ToString()
        End Sub
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property PID As Integer
        Public ReadOnly Property Row As DataRow
    End Class

    ''' <summary>A node for a drawing file.</summary>
    Public Class cFMSTreeNode
        Inherits TreeNode
        Private m_DWF As String
        Public Sub New(id As Integer, classId As Integer, row As DataRow, dwf As String)
            Me.ID = id : Me.ClassId = classId : Me.Row = row : m_DWF = dwf
        End Sub
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property ClassId As Integer
        Public ReadOnly Property Row As DataRow
        Public ReadOnly Property DWFFile As String
            Get
                Return m_DWF
            End Get
        End Property
        Public Sub SetDWFFile(file As String)
            m_DWF = file
        End Sub
    End Class
End Namespace

Namespace TORTERIO.BLL.DRARALIO

    Public Class DRARALIOUser
        Public Property ID As Integer
        Public Property PNR As String
        Public Property Name As String
    End Class

    Public Class DRARALIOSecurityPolicy
        Public Property GroupLevel As Integer
        Public Property AllowRead As Boolean
        Public Property AllowWrite As Boolean
    End Class

    ''' <summary>
    ''' Sign-in is not rebuilt: the user and the rights per policy come from the host's settings
    ''' (Security.User.ID/PNR/Name; Security.&lt;policy&gt;.Level/Read/Write; Security.&lt;policy&gt;.Projects,
    ''' the RKV keys (prefixes, ';'-separated) where the project-dependent policy allows reading).
    ''' </summary>
    Public Class DRARALIOSecurityProvider
        Private Shared Function Setting(key As String, def As String) As String
            Return If(HostSettings.Values(key), def)
        End Function

        Public Shared ReadOnly Property CurrentUser As DRARALIOUser
            Get
                Return New DRARALIOUser With {.ID = CInt(Setting("Security.User.ID", "0")), .PNR = Setting("Security.User.PNR", ""), .Name = Setting("Security.User.Name", "")}
            End Get
        End Property

        Public Shared Function GetInheritedSecPolicy(program As String) As DRARALIOSecurityPolicy
            Return New DRARALIOSecurityPolicy With {
                .GroupLevel = CInt(Setting("Security." & program & ".Level", "9999")),
                .AllowRead = CBool(Setting("Security." & program & ".Read", "False")),
                .AllowWrite = CBool(Setting("Security." & program & ".Write", "False"))}
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(program As String, rkvKey As Object) As DRARALIOSecurityPolicy
            Dim pol = GetInheritedSecPolicy(program)
            Dim keys = HostSettings.Values("Security." & program & ".Projects")
            If keys IsNot Nothing Then
                Dim key = Convert.ToString(rkvKey)
                Dim allowed = keys.Split(";"c).Any(Function(k) k.Trim() <> "" AndAlso key.StartsWith(k.Trim()))
                pol.AllowRead = pol.AllowRead AndAlso allowed
                pol.AllowWrite = pol.AllowWrite AndAlso allowed
            End If
            Return pol
        End Function
    End Class

    Public Enum ReportWindowStyle
        Normal
        OptionsDirect
        ncShowReports
    End Enum

    Public Enum EnumReportAusgabe
        Bildschirm
        Druckeransicht
        ncDirectReport
    End Enum

    Public Class UpdateReportDataSetEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The report window. The renderer is not rebuilt: it names the report, the objects and every parameter.</summary>
    Public Class FReports
        Inherits Form
        Public Enum FilterScope
            Projekt
            ncProjectID
        End Enum

        Private ReadOnly m_Text As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .Name = "tbReport"}
        Private ReadOnly m_Group As String
        Private ReadOnly m_Ids As String()

        Public Property Filter As FilterScope
        Public ReadOnly Property SQLParameters As New Dictionary(Of String, Object)
        Public Property SelectedReport As String
        Public Property SelectReportEnabled As Boolean
        Public Property ID As Guid = Guid.NewGuid()
        Public Property SelectedObjects As String
        Public Property ObjectList As String()

        Public Sub New(reportsPath As String, group As String, ids As String(), connection As String, extra As String, userName As String, style As ReportWindowStyle, ausgabe As EnumReportAusgabe)
            m_Group = group
            m_Ids = ids
            Text = "Berichte"
            Width = 600 : Height = 400
            Controls.Add(m_Text)
        End Sub

        Public Sub RunReport()
            Dim lines As New List(Of String) From {"Bericht: " & SelectedReport, "Gruppe: " & m_Group, "Filter: " & Filter.ToString(),
                "Objekte: " & If(m_Ids Is Nothing, "", String.Join(", ", m_Ids))}
            lines.AddRange(SQLParameters.Select(Function(kv) kv.Key & " = " & Convert.ToString(kv.Value)))
            m_Text.Text = String.Join(Environment.NewLine, lines)
        End Sub

        Public ReadOnly Property ReportText As String
            Get
                Return m_Text.Text
            End Get
        End Property
    End Class

    ''' <summary>The host's document window: the documents of a category, type and key (t_doc_ext, ixdoc); add and open.</summary>
    Public Class FDoc
        Inherits Form
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Cat As Integer, m_Type As Integer, m_Key As String
        Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .Name = "dgDoc"}
        Public ReadOnly AddButton As New Button With {.Text = "Hinzufügen", .Dock = DockStyle.Bottom, .Name = "cmdAdd"}

        Public Property DocServerPath As String
        Public Property DocServerVerifyPath As String
        Public Property DocServerTimeOut As Integer
        Public Property DocServerUse As Boolean

        Public Sub New(ds As TORTERIODataSource, pm As PlugInLib.PlugInManager, catId As Integer, type As Integer, key As String, allowWrite As Boolean)
            m_ds = ds : m_Cat = catId : m_Type = type : m_Key = key
            Text = "Dokumente " & key : Width = 600 : Height = 400
            AddButton.Enabled = allowWrite
            Controls.Add(m_Grid) : Controls.Add(AddButton)
            AddHandler AddButton.Click, Sub()
                                            Using dlg As New OpenFileDialog()
                                                If dlg.ShowDialog(Me) = DialogResult.OK Then AddDocument(dlg.FileName)
                                            End Using
                                        End Sub
            AddHandler m_Grid.CellDoubleClick, Sub(s, e)
                                                   If e.RowIndex >= 0 Then Documents.DocumentHelper.OpenDocument(m_Grid.Rows(e.RowIndex).Cells("docid").Value, m_ds)
                                               End Sub
            LoadDocuments()
        End Sub

        Private Sub LoadDocuments()
            m_Grid.DataSource = m_ds.RunQuery("select e.docid, e.bezeichnung, d.name, d.path from t_doc_ext e join ixdoc d on d.id=e.docid where e.categoryid=@cat and e.wid=@wid and e.rkv_id=@key order by e.docid",
                m_ds.GetNewParameter("@cat", m_Cat), m_ds.GetNewParameter("@wid", m_Type), m_ds.GetNewParameter("@key", m_Key))
        End Sub

        ''' <summary>Stores a file as a document of this category and key; label and ext (no dot) are what readers build path\label.ext from.</summary>
        Public Sub AddDocument(file As String)
            Dim id = CInt(m_ds.GetValue("insert into ixdoc (name, path, ext, tooltip, label) values (@name, @path, @ext, @name, @label) returning id",
                m_ds.GetNewParameter("@name", Path.GetFileName(file)), m_ds.GetNewParameter("@path", Path.GetDirectoryName(file)), m_ds.GetNewParameter("@ext", Path.GetExtension(file).TrimStart("."c)),
                m_ds.GetNewParameter("@label", Path.GetFileNameWithoutExtension(file))))
            m_ds.ExcecuteNonQuery("insert into t_doc_ext (categoryid, wid, docid, bezeichnung, rkv_id, datum_beginn) values (@cat, @wid, @id, @bez, @key, localtimestamp)",
                m_ds.GetNewParameter("@cat", m_Cat), m_ds.GetNewParameter("@wid", m_Type), m_ds.GetNewParameter("@id", id), m_ds.GetNewParameter("@bez", Path.GetFileNameWithoutExtension(file)), m_ds.GetNewParameter("@key", m_Key))
            LoadDocuments()
        End Sub
    End Class
End Namespace
