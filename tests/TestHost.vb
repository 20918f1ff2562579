Imports TORTERIO
Imports TORTERIO.XMLStructure

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the plug-in as the host program does, on the test database (created by tests/run from
''' the same scripts as the start): every call resets the tables to the example data of
''' stubs/sql/demo*.sql, sets the user's level and opens PMMain in the host window.
''' </summary>
Public Module TestHost
    Public ReadOnly Connection As String = "Host=localhost;Port=5432;Username=garlaren;Password=garlaren;Database=" & If(Environment.GetEnvironmentVariable("GARLAREN_TEST_DB"), "garlaren_test")
    Private m_Started As Boolean

    Public ReadOnly Property Ds As TORTERIODataSource
        Get
            Return XMLProject.ActiveProject.DefaultDataSource
        End Get
    End Property

    Public Sub ResetData(level As Integer, Optional pnr As String = "0000001")
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        For Each policy In {"Projektmanagement", "Rechnungsverwaltung", "ProjektmanagementProjektStammdaten"}
            HostSettings.Values("Security." & policy & ".Level") = level.ToString()
            HostSettings.Values("Security." & policy & ".Read") = "True"
            HostSettings.Values("Security." & policy & ".Write") = "True"
        Next
        HostSettings.Values("Security.User.ID") = "1"
        HostSettings.Values("Security.User.PNR") = pnr
        HostSettings.Values.Remove("Security.Projektmanagement.Projects")
        PMMain.SelectedProjekts.Clear()
        If Not m_Started Then Host.Program.StartHost(Connection) : m_Started = True
        Dim tables = Ds.RunQuery("select tablename from pg_tables where schemaname='public'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString())
        Ds.ExcecuteNonQuery("truncate " & String.Join(",", tables) & " restart identity")
        For Each f In IO.Directory.GetFiles(IO.Path.Combine(RepoRoot, "stubs", "sql"), "demo*.sql").OrderBy(Function(x) x, StringComparer.Ordinal)
            Ds.ExcecuteNonQuery(IO.File.ReadAllText(f))
        Next
    End Sub

    Public ReadOnly Property RepoRoot As String
        Get
            Dim d = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(d.FullName, "README.md"))
                d = d.Parent
            End While
            Return d.FullName
        End Get
    End Property

    ''' <summary>PMMain in a shown host window, after its Load, on freshly reset data.</summary>
    Public Function OpenPMMain(level As Integer, Optional pnr As String = "0000001") As GarlaRen.PMMain
        ResetData(level, pnr)
        Return ShowPMMain()
    End Function

    ''' <summary>PMMain in a shown host window, after its Load, on the data as it is.</summary>
    Public Function ShowPMMain() As GarlaRen.PMMain
        Dim pm As New GarlaRen.PMMain()
        Dim w As New Host.HostWindow(pm)
        w.Show()
        Application.DoEvents()
        Return pm
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A click on a grid cell: raises CellClick and CellContentClick as the grid does.</summary>
    Public Sub ClickCell(g As DataGridView, col As String, row As Integer)
        Dim e As New DataGridViewCellEventArgs(g.Columns(col).Index, row)
        For Each m In {"OnCellClick", "OnCellContentClick"}
            GetType(DataGridView).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {e})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into a grid cell and commits it as Enter does; False (and the edit undone) when the grid refused it.</summary>
    Public Function EditCell(g As DataGridView, col As String, row As Integer, text As String) As Boolean
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        Dim ok = g.EndEdit()
        If ok Then g.BindingContext(g.DataSource).EndCurrentEdit() Else g.CancelEdit() : g.EndEdit()
        Application.DoEvents()
        Return ok
    End Function

    ''' <summary>Chooses an entry in a grid cell's list as the user does: the editing combo box's selection, committed.</summary>
    Public Sub ChooseInCell(g As DataGridView, col As String, row As Integer, text As String)
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        Dim cb = DirectCast(g.EditingControl, ComboBox)
        cb.SelectedIndex = cb.FindStringExact(text)
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cb, {EventArgs.Empty})
    End Sub

    ''' <summary>The texts of the tree's nodes, depth first, indented by level.</summary>
    Public Function TreeText(nodes As TreeNodeCollection) As List(Of String)
        Dim res As New List(Of String)
        For Each n As TreeNode In nodes
            res.Add(New String(" "c, n.Level) & n.Text)
            res.AddRange(TreeText(n.Nodes))
        Next
        Return res
    End Function
End Module
