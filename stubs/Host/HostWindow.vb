' Stand-in for the host's main window: shows the plug-in and offers what the host gives its
' plug-ins: the search over the registered providers, setting a session value, the
' selection of graphic elements and the plug-in's project groups window.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Namespace Host
    Public Class HostWindow
        Inherits Form

        Private ReadOnly m_PlugIn As AbstractPlugInUC

        Public Sub New(plugIn As AbstractPlugInUC)
            Text = "Host"
            Width = 1200 : Height = 800
            WindowState = FormWindowState.Maximized
            m_PlugIn = plugIn
            plugIn.PlugInManager = PlugInManager.Instance
            plugIn.ContainerForm = Me
            plugIn.Dock = DockStyle.Fill
            Dim menu As New MenuStrip()
            menu.Items.Add("Suche", Nothing, Sub() ShowSearch())
            menu.Items.Add("Sitzungswert setzen", Nothing, Sub() AskSessionValue())
            menu.Items.Add("Grafische Elemente auswählen", Nothing, Sub() SelectGraphicElements())
            menu.Items.Add("Projektgruppen", Nothing, Sub() ShowProjektgruppen())
            Controls.Add(plugIn)
            Controls.Add(menu)
            MainMenuStrip = menu
        End Sub

        Private Sub ShowSearch()
            Using f As New SearchWindow(PlugInManager.Instance)
                f.ShowDialog(Me)
            End Using
        End Sub

        ''' <summary>The plug-in's project groups window, for the project selected in its tree (0 when none).</summary>
        Private Sub ShowProjektgruppen()
            Dim node = TryCast(CType(m_PlugIn.Controls.Find("trv1", True).Single(), TreeView).SelectedNode, GarlaRen.ProjektNode)
            Call New GarlaRen.FProjektgruppen(XMLProject.ActiveProject.DefaultDataSource, If(node Is Nothing, 0, node.ID)).Show(Me)
        End Sub

        Private Sub AskSessionValue()
            Dim key = InputBox("Schlüssel", "Sitzungswert", "Projekt_ShowProjekt")
            If key = "" Then Return
            Dim value = InputBox("Wert", "Sitzungswert")
            SessionService.SetValue(key, value)
        End Sub

        ''' <summary>Lists the graphic elements of the host's drawing (their RKV-IDs) and reports the chosen ones.</summary>
        Private Sub SelectGraphicElements()
            Dim ds = XMLProject.ActiveProject.DefaultDataSource
            Using f As New BLL.HostChooser("Grafische Elemente", ds.RunQuery("select distinct rkv_id from t_items_area union select rkv_id from qrr_raum order by 1"), True)
                If f.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim sel As New TORTERIOCollections.TORTERIOHashArrayList()
                For Each id In f.SelectedValues("rkv_id")
                    sel(id) = id
                Next
                m_PlugIn.SelectedGraphElementsChanged(sel)
            End Using
        End Sub
    End Class

    ''' <summary>The host's search: choose a provider, set its parameters, list the result.</summary>
    Public Class SearchWindow
        Inherits Form
        Public ReadOnly Providers As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "DisplayName"}
        Public ReadOnly Parameters As New DataGridView With {.Dock = DockStyle.Top, .Height = 220, .AllowUserToAddRows = False, .Name = "dgParameter"}
        Public ReadOnly SearchButton As New Button With {.Text = "Suchen", .Dock = DockStyle.Top, .Name = "cmdSuchen"}
        Public ReadOnly Result As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "dgErgebnis"}

        Public Sub New(pm As PlugInManager)
            Text = "Suche" : Width = 900 : Height = 650
            Controls.Add(Result) : Controls.Add(SearchButton) : Controls.Add(Parameters) : Controls.Add(Providers)
            Parameters.Columns.Add("Caption", "Parameter")
            Parameters.Columns.Add("Value", "Wert")
            Parameters.Columns(0).ReadOnly = True
            AddHandler Providers.SelectedIndexChanged, Sub() ShowParameters()
            AddHandler SearchButton.Click, Sub() RunSearch()
            Providers.Items.AddRange(pm.SearchProviders.Values.ToArray())
            If Providers.Items.Count > 0 Then Providers.SelectedIndex = 0
        End Sub

        Private ReadOnly Property Provider As ISH.Search.SearchProviderBase
            Get
                Return DirectCast(Providers.SelectedItem, ISH.Search.SearchProviderBase)
            End Get
        End Property

        Private Sub ShowParameters()
            Parameters.Rows.Clear()
            For Each p In Provider.Parameters
                Parameters.Rows.Add(p.Caption, If(p.Value, "").ToString())
            Next
        End Sub

        ''' <summary>Sets each parameter from its row (yes/no fields take Ja/Nein) and lists the result.</summary>
        Public Sub RunSearch()
            For i = 0 To Provider.Parameters.Count - 1
                Dim p = Provider.Parameters(i)
                Dim text = If(Parameters.Rows(i).Cells(1).Value, "").ToString().Trim()
                If p.ValueType Is GetType(Boolean) Then
                    p.Value = If(text = "", Nothing, CObj(text.Equals("Ja", StringComparison.OrdinalIgnoreCase) OrElse text = "1" OrElse text.Equals("true", StringComparison.OrdinalIgnoreCase)))
                Else
                    p.Value = text
                End If
            Next
            Dim res = Provider.Search(Provider.Parameters)
            Result.DataSource = If(res Is Nothing, Nothing, res.Table)
        End Sub
    End Class
End Namespace
