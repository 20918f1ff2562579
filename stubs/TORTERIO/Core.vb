' Stand-in for the host framework's root services (TORTERIO namespace): logging, host
' properties, session values, the grid filter box and the advanced grid.

Namespace TORTERIO

    Public Class LogHandler
        Public Shared Property LogFile As String = Path.Combine(Path.GetTempPath(), "torterio-host.log")

        Public Shared Sub LogError(src As Type, msg As String, ex As Exception)
            File.AppendAllText(LogFile, String.Format("{0:s} {1}: {2} {3}{4}", Now, If(src Is Nothing, "", src.Name), msg, If(ex Is Nothing, "", ex.ToString()), Environment.NewLine))
        End Sub

        Public Shared Sub ShowError(src As Type, msg As String, ex As Exception)
            LogError(src, msg, ex)
            MessageBox.Show(msg & If(ex Is Nothing, "", Environment.NewLine & ex.Message), "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    ''' <summary>The host's settings: the appSettings of the host program's configuration.</summary>
    Public Class HostSettings
        Public Shared ReadOnly Values As New Collections.Specialized.NameValueCollection(ConfigurationManager.AppSettings)
    End Class

    ''' <summary>The host's properties, from its settings.</summary>
    Public Class PropertyService
        Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
            Dim v = HostSettings.Values(key)
            If v Is Nothing Then Return defaultValue
            Return CType(Convert.ChangeType(v, GetType(T), CultureInfo.InvariantCulture), T)
        End Function
    End Class

    Public Class SessionValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(key As String, newValue As Object)
            Me.Key = key
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property Key As String
        Public ReadOnly Property NewValue As Object
    End Class

    Public Class SessionService
        Public Shared Event SessionValueChanged(sender As Object, e As SessionValueChangedEventArgs)

        Public Shared Sub SetValue(key As String, value As Object)
            RaiseEvent SessionValueChanged(Nothing, New SessionValueChangedEventArgs(key, value))
        End Sub
    End Class

    ''' <summary>A text box that filters the rows of a grid bound to a DataTable, DataView or BindingSource.</summary>
    Public Class DataGridFilterBox
        Inherits UserControl

        Private WithEvents m_Text As New TextBox With {.Dock = DockStyle.Fill}
        Private WithEvents m_Timer As New Timer With {.Interval = 250}

        Public Sub New()
            Controls.Add(m_Text)
        End Sub

        Private WithEvents m_Grid As DataGridView

        ''' <summary>The grid whose rows are filtered; new data in it is filtered by the text as typed.</summary>
        Public Property Datagrid As DataGridView
            Get
                Return m_Grid
            End Get
            Set(value As DataGridView)
                m_Grid = value
            End Set
        End Property

        Private Sub m_Grid_DataSourceChanged(sender As Object, e As EventArgs) Handles m_Grid.DataSourceChanged
            ApplyFilter()
        End Sub
        Public Property ExcludeColumns As String() = New String() {}
        Public Property FilterLabel As Label
        Public Property FilterPrefix As String
        Public Property FilterPrefixOr As Boolean
        Public Property ManualFilter As String
        Public Property ManualFilterOr As Boolean

        Public Property FilterDelay As Integer
            Get
                Return m_Timer.Interval
            End Get
            Set(value As Integer)
                m_Timer.Interval = Math.Max(1, value)
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SetFiltertext As String
            Get
                Return m_Text.Text
            End Get
            Set(value As String)
                m_Text.Text = value
                ApplyFilter()
            End Set
        End Property

        Private Sub m_Text_TextChanged(sender As Object, e As EventArgs) Handles m_Text.TextChanged
            m_Timer.Stop()
            m_Timer.Start()
        End Sub

        Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
            m_Timer.Stop()
            ApplyFilter()
        End Sub

        Private Function View() As DataView
            If Datagrid Is Nothing Then Return Nothing
            Dim src = Datagrid.DataSource
            If TypeOf src Is BindingSource Then src = DirectCast(src, BindingSource).List
            If TypeOf src Is DataTable Then Return DirectCast(src, DataTable).DefaultView
            Return TryCast(src, DataView)
        End Function

        ''' <summary>The row filter matching rows where any column but the excluded ones contains the text ("" for no text).</summary>
        Public Shared Function TextFilter(table As DataTable, text As String, Optional exclude As String() = Nothing) As String
            Dim txt = text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            If txt = "" Then Return ""
            Return String.Join(" OR ", table.Columns.Cast(Of DataColumn).Where(Function(c) exclude Is Nothing OrElse Not exclude.Contains(c.ColumnName)).
                Select(Function(c) String.Format("Convert([{0}], 'System.String') LIKE '%{1}%'", c.ColumnName, txt)))
        End Function

        Public Sub ApplyFilter()
            Dim dv = View()
            If dv Is Nothing Then Return
            Dim parts As New List(Of String)
            Dim txt = TextFilter(dv.Table, m_Text.Text, ExcludeColumns)
            If txt <> "" Then parts.Add("(" & txt & ")")
            If Not String.IsNullOrEmpty(FilterPrefix) Then parts.Add("(" & FilterPrefix & ")")
            Dim filter = String.Join(If(FilterPrefixOr, " OR ", " AND "), parts)
            If Not String.IsNullOrEmpty(ManualFilter) Then
                filter = If(filter = "", ManualFilter, "(" & filter & ")" & If(ManualFilterOr, " OR ", " AND ") & "(" & ManualFilter & ")")
            End If
            dv.RowFilter = filter
            If FilterLabel IsNot Nothing Then FilterLabel.Text = dv.Count & " / " & dv.Table.Rows.Count
        End Sub
    End Class
End Namespace

Namespace TORTERIO.ADGV
    Public Enum ADGVColumnHeaderCellBehavior
        ButtonDropDown
    End Enum

    Public Enum ADGVFilterMenuDateTimeGrouping
        WeekOfYear
    End Enum

    ''' <summary>The host's grid: a DataGridView with the properties the designers set.</summary>
    Public Class AdvancedDataGridView
        Inherits DataGridView
        Public Property DefaultCellBehavior As ADGVColumnHeaderCellBehavior
        Public Property DefaultDateTimeGrouping As ADGVFilterMenuDateTimeGrouping
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SortDescription As Dictionary(Of String, String)
    End Class
End Namespace
