' Searches project rows in the data source. The constructor sets the provider's identity, labels,
' key columns and filter parameters. Search turns the caller's parameter values into a SQL WHERE
' text, narrows it by the current user's security group level, loads the matching rows and wraps
' each kept row as a result entry. Two in-memory text columns are added to the loaded table and
' filled by PNRNameConverter, and AddResultColumns declares the columns the result shows. Any
' error during a search is shown in a message box and gives a Nothing result.
Imports System.ComponentModel
Imports ISH.Search
Imports TORTERIO.BLL


Public Class ProjektSearchProvider
    Inherits SearchProviderBase

    ''' <summary>
    ''' Set by PMMain_Service when it registers the provider. While it is not Nothing, no further
    ''' provider is created there.
    ''' </summary>
    Private Shared m_Instance As ProjektSearchProvider
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    Public Shared Property Instance As ProjektSearchProvider
        Get
            Return m_Instance
        End Get
        Set(value As ProjektSearchProvider)
            m_Instance = value
        End Set
    End Property

#Region "SQLbausteine"
    ''' <summary>
    ''' SQL expression for the "offen" filter. It is 1 when at least one of the four flags is 1, and
    ''' NULL flags count as 0. For example, flags (NULL, 0, 1, 0) give 1, and four NULLs give 0.
    ''' </summary>
    Private ReadOnly Property SQLOpen As String
        Get
            Return "case when (( isnull(Bezugsgroessen_vollstaendig,0) = 1) or
           ( isnull(Plandaten_vollstaendig,0) = 1) or
           ( isnull(Plandaten_Bestand,0) = 1) or
           ( isnull(bauleiter_vollstaendig,0) = 1)) then 1 else 0 end "
        End Get
    End Property

#End Region

#Region "Constructor"
    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        ' Each instance gets a fresh Guid, and the plug-in uses it as the key in the manager's
        ' search provider list.
        m_Id = Guid.NewGuid
        m_ds = ds

        m_Name = "ProjektSearchProvider"
        m_DisplayName = "Suchen im Projektmanagement"
        m_Description = m_DisplayName
        m_PluginName = "Projektmanagement"
        m_PluginIcon = My.Resources.PlugInIcon.ToBitmap
        m_SortDateColumn = "projektbeginn"
        m_ItemIDColumn = "Projektnr"
        m_ItemTitleColumn = "Projektname"

        AddParameters()
    End Sub

    Private Sub AddParameters()

        m_Parameters = New List(Of ISearchParameter)

        m_Parameters.Add(New SearchParameter("objekttyp", "Objekttyp", GetType(System.String), "", True))

        m_Parameters.Add(New SearchParameter("Wirtschaftskoerper", "Wirtschaftskörper", GetType(System.String), "", True))

        ' Each flag filter compares an isnull expression instead of the raw column, so a NULL flag
        ' is matched as 0.
        Dim BezugsgroessenParam As SearchParameter =
            New SearchParameter("Bezugsgroessen_vollstaendig", "Bezugsgrößen vorh.", GetType(System.Boolean), Nothing, ISH.SearchTypeEnum.Boolean, "isnull(Bezugsgroessen_vollstaendig, 0)")
        Dim ProjectDataParam As SearchParameter =
            New SearchParameter("Plandaten_vollstaendig", "Plandaten Projekt vorh.", GetType(System.Boolean), Nothing, ISH.SearchTypeEnum.Boolean, "isnull(Plandaten_vollstaendig, 0)")
        Dim BestandParam As SearchParameter =
            New SearchParameter("Plandaten_Bestand", "Plandaten Bestand vorh.", GetType(System.Boolean), Nothing, ISH.SearchTypeEnum.Boolean, "isnull(Plandaten_Bestand, 0)")
        Dim BauleiterParam As SearchParameter =
            New SearchParameter("bauleiter_vollstaendig", "Baubeschreibung vorh.", GetType(System.Boolean), Nothing, ISH.SearchTypeEnum.Boolean, "isnull(bauleiter_vollstaendig, 0)")
        ' "offen" has no column of its own. Its expression is SQLOpen, so filtering on it tests
        ' whether any of the four flags is set.
        Dim OffenParam As SearchParameter =
            New SearchParameter("offen", "Offen", GetType(System.Boolean), Nothing, ISH.SearchTypeEnum.Boolean, SQLOpen)

        BezugsgroessenParam.SQLOperand = ISearchParameter.Operand.Equal
        ProjectDataParam.SQLOperand = ISearchParameter.Operand.Equal
        BestandParam.SQLOperand = ISearchParameter.Operand.Equal
        BauleiterParam.SQLOperand = ISearchParameter.Operand.Equal
        OffenParam.SQLOperand = ISearchParameter.Operand.Equal

        m_Parameters.Add(BezugsgroessenParam)
        m_Parameters.Add(ProjectDataParam)
        m_Parameters.Add(BestandParam)
        m_Parameters.Add(BauleiterParam)
        m_Parameters.Add(OffenParam)

        m_Parameters.Add(New SearchParameter("fmsbearbeiter", "CAD-Projektbetreuung", GetType(System.String), ISearchParameter.Dataxs.Pnr, "Geben Sie eine PNR oder $PNR$ für die ausführende PNR ein", True))

        ' The stored value is compared without its last character and left-padded with zeros to
        ' seven characters, so '123456X' becomes '0123456'. NULLIF turns the -1 length of an empty
        ' value into NULL, so left does not get a negative length.
        m_Parameters.Add(New SearchParameter("Veranw_PNR", "Bauprojektsleiter", GetType(System.String), ISearchParameter.Dataxs.Pnr, "Geben Sie eine PNR oder $PNR$ für die ausführende PNR ein", True, "(Right('0000000' + left(Veranw_PNR,NULLIF(len(Veranw_PNR)-1,-1)),7))"))

        m_Parameters.Add(New SearchParameter("systemstatus", "Status", GetType(System.String), "", True))

    End Sub
#End Region

#Region "Search"
    Public Overrides Function Search(ByVal Parameter As List(Of ISearchParameter)) As ISearchResultList

        Try

            Dim result As New SearchResult
            Dim Where As String = ""

            Dim SecPolicy As DRARALIOSecurityPolicy
            SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")

            ' GetSQLWhere builds the condition from the filled-in parameters and creates
            ' data-source parameters through the passed factory. Only Item1 of the returned tuple,
            ' the condition text, is used, and each restriction below is appended with AND.
            Where = GetSQLWhere(Parameter, True, Function(name, value) m_ds.GetNewParameter(name, value)).Item1

            If SecPolicy.GroupLevel = 600 Then
                ' Single quotes in the PNR are doubled so the value stays inside the SQL literal.
                ' The trailing ";%" requires the PNR to be followed by a semicolon, so PNR 1234
                ' matches 'x;1234;'.
                Where = Where + " AND cafm_betr like '%" & Replace(DRARALIOSecurityProvider.CurrentUser.PNR, "'", "''") & ";%' "
            End If

            Dim pnrsBauleiter As String = String.Empty

            If SecPolicy.GroupLevel = 700 Then
                Dim myselfColl As New List(Of String)({DRARALIOSecurityProvider.CurrentUser.PNR})
                ' At level 700, only the project ids that PMMain returns for the current user's
                ' own PNR are allowed.
                Dim projectIdsColl = PMMain.SelectProjectIdsFromBauleiterPNRs(m_ds, myselfColl)
                If projectIdsColl.Count > 0 Then
                    ' The ids are quoted, their quotes doubled and joined into an IN list, so A1
                    ' and B'2 give 'A1','B''2'.
                    pnrsBauleiter = "'" & Join(projectIdsColl.Select(Function(id) Replace(id, "'", "''")).ToArray(), "','") & "'"
                    Where = Where + " AND Projektnr in (" & pnrsBauleiter & ") "
                Else
                    ' 1=2 is never true, so an empty id list yields no rows instead of dropping
                    ' the restriction.
                    Where = Where + " AND 1=2 "
                End If
            End If

            If SecPolicy.GroupLevel = 900 Then
                ' At level 900, the user's PNR is first mapped to a list of Bauleiter PNRs and
                ' then to their project ids. An empty list at either step yields no rows.
                Dim bauleiterPNRsColl = TORTERIO.BLL.FMProjektLayer.GetBauleiterPNRsFromRefLtg(m_ds, DRARALIOSecurityProvider.CurrentUser.PNR)
                If bauleiterPNRsColl.Count > 0 Then
                    Dim projectIdsColl = PMMain.SelectProjectIdsFromBauleiterPNRs(m_ds, bauleiterPNRsColl)
                    If projectIdsColl.Count > 0 Then
                        pnrsBauleiter = "'" & Join(projectIdsColl.Select(Function(id) Replace(id, "'", "''")).ToArray(), "','") & "'"
                        Where = Where + " AND Projektnr in (" & pnrsBauleiter & ") "
                    Else
                        Where = Where + " AND 1=2 "
                    End If
                Else
                    Where = Where + " AND 1=2 "
                End If
            End If

            ' Group levels of 9999 or higher see no rows at all.
            If SecPolicy.GroupLevel >= 9999 Then Where = Where + " AND 1=2 "

            Dim Table As DataTable
            ' If no table comes back, the result is returned with no columns and no entries.
            Table = Dblayer.GetSearchProviderData(m_ds, Where)

            If Not Table Is Nothing Then
                Dim Conv As New PNRNameConverter

                ' These columns exist only in the loaded table. The loop below fills them, and
                ' AddResultColumns lists them.
                Table.Columns.Add(New DataColumn("fmsbearbeiter_Text", GetType(System.String)))
                Table.Columns.Add(New DataColumn("Veranw_Text", GetType(System.String)))

                AddResultColumns(result)

                If SecPolicy.GroupLevel > 100 Then

                    ' Level 500 is filtered per row after loading, using the project-dependent
                    ' policy for the row's rkv_id. A row is also removed if that lookup throws. Rows
                    ' are collected first because removing them while enumerating Table.Rows
                    ' would break the loop.
                    If SecPolicy.GroupLevel = 500 Then
                        Dim al As New ArrayList
                        For Each Row As DataRow In Table.Rows
                            Try
                                If Not CType(DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend("Projektmanagement", Row.Item("rkv_id")), DRARALIOSecurityPolicy).AllowRead Then
                                    al.Add(Row)
                                End If
                            Catch ex As Exception
                                al.Add(Row)
                            End Try
                        Next

                        For Each Row As DataRow In al
                            Table.Rows.Remove(Row)
                        Next
                    End If
                End If

                ' This loop runs after the removals, so i counts only the kept rows and entries
                ' are inserted at positions from 0 with no gaps.
                For i As Integer = 0 To Table.Rows.Count - 1
                    Dim strPNR As String = ""
                    If Not IsDBNull(Table.Rows(i).Item("veranw_pnr")) AndAlso Table.Rows(i).Item("veranw_pnr").ToString.Length > 0 Then
                        ' The last character is dropped, as in the SQL filter for Veranw_PNR, so
                        ' '1234567X' gives '1234567'. A DBNull or empty value leaves strPNR empty.
                        strPNR = Table.Rows(i).Item("veranw_pnr").ToString.Substring(0, Table.Rows(i).Item("veranw_pnr").ToString.Length - 1)
                    End If
                    Table.Rows(i).Item("fmsbearbeiter_Text") = Conv.Convert(Table.Rows(i).Item("fmsbearbeiter"), GetType(String), ", ", System.Globalization.CultureInfo.CurrentCulture)
                    Table.Rows(i).Item("Veranw_Text") = Conv.Convert(strPNR, GetType(String), ", ", System.Globalization.CultureInfo.CurrentCulture)
                    result.InsertResultEntry(New SearchResultEntryForDataRow(Table.Rows(i)), i)
                Next
            End If

            Search = result

        Catch ex As Exception
            ' Any failure, including a policy lookup or a query error, ends here. The caller gets
            ' Nothing instead of a partial result.
            MsgBox("Fehler beim Suchen nach Schlüssel." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
            Search = Nothing
        End Try
    End Function
#End Region

#Region "Ergebnisspalten"
    ''' <summary>
    ''' Declares the shown columns by their name in the loaded table and their caption. Search calls
    ''' it once, before any entry is inserted.
    ''' </summary>
    Public Sub AddResultColumns(ByRef result As SearchResult)
        If result Is Nothing Then Exit Sub

        AddResultColumn(result, "Projektnr", "Projekt Nr.", GetType(System.String), True)
        AddResultColumn(result, "Projektname", "Projektname", GetType(System.String), True)

        AddResultColumn(result, "bauleiter_vollstaendig", "Baubeschreibung", GetType(System.Boolean), True)
        AddResultColumn(result, "Bezugsgroessen_vollstaendig", "Bezugsgrößen", GetType(System.Boolean), True)
        AddResultColumn(result, "plandaten_vollstaendig", "Plandaten Projekt", GetType(System.Boolean), True)
        AddResultColumn(result, "plandaten_bestand", "Plandaten Bestand", GetType(System.Boolean), True)

        AddResultColumn(result, "rkv_id", "RKVID", GetType(System.String), True)

        AddResultColumn(result, "pnrProjektleiter", "Projektleiter", GetType(System.String), True)
        AddResultColumn(result, "veranw_pnr", "Verantwortlicher", GetType(System.String), True)
        AddResultColumn(result, "projektbeginn", "Beginn", GetType(System.String), True)
        AddResultColumn(result, "projektende", "Ende", GetType(System.String), True)
        AddResultColumn(result, "Wirtschaftskoerper", "Wirtschaftskörper", GetType(System.String), True)
        AddResultColumn(result, "Objekttyp", "Objekttyp", GetType(System.String), True)
        AddResultColumn(result, "Eigentuemer", "Eigentümer", GetType(System.String), True)
        AddResultColumn(result, "BBA", "BBA", GetType(System.String), True)
        AddResultColumn(result, "Bauleiter_Hochbau", "Bauleiter Hochbau", GetType(System.String), True)
        AddResultColumn(result, "Bauleiter_Haustechnik", "Bauleiter Haustechnik", GetType(System.String), True)
        AddResultColumn(result, "CAD_PLAN_VORHANDEN", "Cadplan vorhanden", GetType(System.String), True)
        AddResultColumn(result, "Bauaufnahme", "Bauaufnahme", GetType(System.String), True)
        AddResultColumn(result, "PAPIER_PLAN_VORHANDEN", "Papierplan vorhanden", GetType(System.String), True)
        AddResultColumn(result, "PLAN_VERSENDET_AM", "Plan versendet am", GetType(System.String), True)

        ' These names refer to the in-memory columns that Search adds and fills, not to database
        ' columns.
        AddResultColumn(result, "fmsbearbeiter_Text", "CAD-Projektbereuung", GetType(System.String), True)
        AddResultColumn(result, "Veranw_Text", "Bauprojektsleiter", GetType(System.String), True)

        AddResultColumn(result, "systemstatus", "Status", GetType(System.String), True)

        AddResultColumn(result, "offen", "offen", GetType(System.Boolean), False)

    End Sub
#End Region

End Class
