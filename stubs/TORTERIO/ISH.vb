' Stand-in for the parts of the host framework that the plug-in names only under the host's
' older name ISH: the IPlugIn interface with its parameter types, and the host's search.

Namespace ISH
    Public Enum SearchTypeEnum
        [Default]
        [Boolean]
    End Enum
End Namespace

Namespace ISH.ISH2DEngine.ISHDocuments
    Public Class ISHGDocument
    End Class
End Namespace

Namespace ISH.ISH2DEngine.ISHGraphObjects
    Public Class ISHGBase
    End Class
End Namespace

Namespace ISH.XMLStructure
    Public Class ISHTypeDescriptor
    End Class

    Public Class XMLDocument
        Public Class XMLDoc
        End Class
    End Class
End Namespace

Namespace ISH.PlugInLib
    Public Delegate Sub PlugInClosedHandler(sender As Object)
    Public Delegate Sub PlugInErrorHandler(sender As Object, ex As Exception)

    Public Interface IPlugIn
        Event PlugInClosed As PlugInClosedHandler
        Event PlugInError As PlugInErrorHandler
        Function InitializePlugIn(GraphDoc As ISH2DEngine.ISHDocuments.ISHGDocument, CurrXMLDoc As XMLStructure.XMLDocument.XMLDoc) As Boolean
        Property ContainerForm As Form
        Property ContainerFormMenu As MenuStrip
        Property DockingForm As WeifenLuo.WinFormsUI.Docking.IDockContent
        Property PlugInManager As TORTERIO.PlugInLib.PlugInManager
        Sub CollectedDataChanged(sender As Object)
        Sub GraphDocChanged(GraphDoc As ISH2DEngine.ISHDocuments.ISHGDocument)
        Sub InitializeContainerForm()
        Sub PublishInformation(Receiver As String, Sender As String, Key As String, Data As Object)
        Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        Sub UpgradeElementProperties(BaseElement As ISH2DEngine.ISHGraphObjects.ISHGBase, Values As XMLStructure.ISHTypeDescriptor)
        Sub UpgradeTypeDescriptorBeforSelect(SelectedObject As XMLStructure.ISHTypeDescriptor)
        Sub XMLDocChanged(CurrXMLDoc As XMLStructure.XMLDocument.XMLDoc)
        Function QueryInformation(Key As String, Queried As String, sender As String) As Object
        Function ShutDownPlugIn() As Boolean
    End Interface
End Namespace

Namespace ISH.Search

    Public Interface ISearchParameter
        Enum Operand
            Equal
            [Like]
        End Enum
        Enum Dataxs
            None
            Pnr
        End Enum
        ReadOnly Property Name As String
        ReadOnly Property Caption As String
        ReadOnly Property ValueType As Type
        Property Value As Object
        Property SQLOperand As Operand
    End Interface

    ''' <summary>A search field: its column (or SQL expression), caption, type and the value the user set.</summary>
    Public Class SearchParameter
        Implements ISearchParameter

        Public Sub New(name As String, caption As String, valueType As Type, defaultValue As Object, visible As Boolean)
            Me.Name = name : Me.Caption = caption : Me.ValueType = valueType : Me.Value = defaultValue : Me.Visible = visible
            SQL = name
            SQLOperand = If(valueType Is GetType(String), ISearchParameter.Operand.Like, ISearchParameter.Operand.Equal)
        End Sub

        Public Sub New(name As String, caption As String, valueType As Type, defaultValue As Object, searchType As SearchTypeEnum, sql As String)
            Me.New(name, caption, valueType, defaultValue, True)
            Me.SearchType = searchType
            Me.SQL = sql
        End Sub

        Public Sub New(name As String, caption As String, valueType As Type, dataxs As ISearchParameter.Dataxs, hint As String, visible As Boolean, Optional sql As String = Nothing)
            Me.New(name, caption, valueType, Nothing, visible)
            Me.Dataxs = dataxs
            Me.Hint = hint
            Me.SQL = If(sql, name)
        End Sub

        Public ReadOnly Property Name As String Implements ISearchParameter.Name
        Public ReadOnly Property Caption As String Implements ISearchParameter.Caption
        Public ReadOnly Property ValueType As Type Implements ISearchParameter.ValueType
        Public Property Value As Object Implements ISearchParameter.Value
        Public Property SQLOperand As ISearchParameter.Operand Implements ISearchParameter.SQLOperand
        Public ReadOnly Property Visible As Boolean
        Public ReadOnly Property SearchType As SearchTypeEnum
        Public ReadOnly Property Dataxs As ISearchParameter.Dataxs
        Public ReadOnly Property Hint As String
        Public ReadOnly Property SQL As String
    End Class

    Public Interface ISearchResultList
        ReadOnly Property Table As DataTable
    End Interface

    Public Class SearchResultEntryForDataRow
        Public Sub New(row As DataRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As DataRow
    End Class

    ''' <summary>The result rows of a search, with the columns the provider declared.</summary>
    Public Class SearchResult
        Implements ISearchResultList
        Public ReadOnly Property Columns As New List(Of Tuple(Of String, String, Type, Boolean))
        Public ReadOnly Property Entries As New List(Of SearchResultEntryForDataRow)

        Public Sub InsertResultEntry(entry As SearchResultEntryForDataRow, index As Integer)
            Entries.Insert(Math.Min(index, Entries.Count), entry)
        End Sub

        Public ReadOnly Property Table As DataTable Implements ISearchResultList.Table
            Get
                Dim dt As New DataTable()
                For Each c In Columns.Where(Function(x) x.Item4)
                    dt.Columns.Add(c.Item2, GetType(String))
                Next
                For Each e In Entries
                    dt.Rows.Add(Columns.Where(Function(x) x.Item4).Select(Function(c) If(e.Row.Table.Columns.Contains(c.Item1), e.Row(c.Item1).ToString(), "")).ToArray())
                Next
                Return dt
            End Get
        End Property
    End Class

    Public MustInherit Class SearchProviderBase
        Protected m_Id As Guid
        Protected m_Name As String
        Protected m_DisplayName As String
        Protected m_Description As String
        Protected m_PluginName As String
        Protected m_SortDateColumn As String
        Protected m_ItemIDColumn As String
        Protected m_ItemTitleColumn As String
        Protected m_PluginIcon As Bitmap
        Protected m_Parameters As List(Of ISearchParameter)

        Public ReadOnly Property Id As Guid
            Get
                Return m_Id
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return m_DisplayName
            End Get
        End Property

        Public ReadOnly Property Parameters As List(Of ISearchParameter)
            Get
                Return m_Parameters
            End Get
        End Property

        Public MustOverride Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList

        Protected Sub AddResultColumn(result As SearchResult, name As String, caption As String, type As Type, visible As Boolean)
            result.Columns.Add(Tuple.Create(name, caption, type, visible))
        End Sub

        ''' <summary>
        ''' The conditions (after 1=1, so callers can append their own) for the parameters that carry a value ("$PNR$" stands for the current
        ''' user's PNR). Text and PNR fields match a part (a PNR within a list), the others the whole value. The text holds the values as quoted literals, because callers pass only the text
        ''' on; the same values are also returned as parameters from the factory.
        ''' </summary>
        Protected Function GetSQLWhere(parameters As List(Of ISearchParameter), ignoreEmpty As Boolean, factory As Func(Of String, Object, DbParameter)) As Tuple(Of String, List(Of DbParameter))
            Dim conds As New List(Of String)
            Dim pars As New List(Of DbParameter)
            For Each p In parameters
                Dim v = p.Value
                If v Is Nothing OrElse v Is DBNull.Value OrElse (TypeOf v Is String AndAlso CStr(v).Trim() = "") Then Continue For
                Dim sp = TryCast(p, SearchParameter)
                Dim expr = If(sp IsNot Nothing, sp.SQL, p.Name)
                If sp IsNot Nothing AndAlso sp.Dataxs = ISearchParameter.Dataxs.Pnr Then v = CStr(v).Replace("$PNR$", TORTERIO.BLL.DRARALIO.DRARALIOSecurityProvider.CurrentUser.PNR)
                Dim lit As String
                If TypeOf v Is Boolean Then
                    lit = If(CBool(v), "1", "0")
                ElseIf IsNumeric(v) AndAlso Not TypeOf v Is String Then
                    lit = Convert.ToString(v, CultureInfo.InvariantCulture)
                Else
                    lit = "'" & CStr(v).Replace("'", "''") & "'"
                End If
                If factory IsNot Nothing Then pars.Add(factory("@" & p.Name, v))
                If p.SQLOperand = ISearchParameter.Operand.Like Then
                    conds.Add(String.Format("{0} like '%{1}%'", expr, CStr(v).Replace("'", "''")))
                Else
                    conds.Add(String.Format("{0} = {1}", expr, lit))
                End If
            Next
            conds.Insert(0, "1=1")
            Return Tuple.Create(String.Join(" AND ", conds), pars)
        End Function
    End Class

    ''' <summary>Turns a list of PNRs into the persons' names.</summary>
    Public Class PNRNameConverter
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return ""
            Dim ds = TORTERIO.XMLStructure.XMLProject.ActiveProject.DefaultDataSource
            Return TORTERIO.BLL.FMPerson.PNRs2Names(ds, CStr(value), If(parameter, ", ").ToString())
        End Function
    End Class
End Namespace
