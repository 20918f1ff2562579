' Stand-in for the host's business layer (TORTERIO.BLL): grid helpers, the host's data layers
' (parameterised SQL on the host tables of stubs/sql/host.sql) and the row writer.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Public Class FMCommon
        Public Shared Sub AddTextboxColumnToDG(dg As DataGridView, name As String, header As String, field As String, maxLen As Integer, width As Integer,
                                               Optional mode As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None, Optional [readOnly] As Boolean = True,
                                               Optional visible As Boolean = True, Optional format As String = "",
                                               Optional align As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft, Optional font As Font = Nothing)
            Dim c As New DataGridViewTextBoxColumn With {.Name = name, .HeaderText = header, .DataPropertyName = field, .MaxInputLength = Math.Max(1, maxLen),
                .Width = width, .AutoSizeMode = CType(CInt(mode), DataGridViewAutoSizeColumnMode), .ReadOnly = [readOnly], .Visible = visible}
            c.DefaultCellStyle.Format = format
            c.DefaultCellStyle.Alignment = align
            If font IsNot Nothing Then c.DefaultCellStyle.Font = font
            dg.Columns.Add(c)
        End Sub

        Public Shared Sub AddLinkColumnToDG(dg As DataGridView, name As String, header As String, field As String, width As Integer,
                                            Optional mode As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None, Optional [readOnly] As Boolean = True, Optional visible As Boolean = True)
            Dim c As New DataGridViewLinkColumn With {.Name = name, .HeaderText = header, .DataPropertyName = field, .Width = width, .AutoSizeMode = CType(CInt(mode), DataGridViewAutoSizeColumnMode),
                .ReadOnly = [readOnly], .Visible = visible}
            dg.Columns.Add(c)
            c.Text = header ' after Add: Mono's link column redraws its grid when these change
            c.UseColumnTextForLinkValue = (field = "")
        End Sub

        Public Shared Sub AddDeleteColumnToDG(dg As DataGridView)
            dg.Columns.Add(New DataGridViewImageColumn With {.Name = "colDelete", .HeaderText = "", .Width = 25, .Image = SystemIcons.Error.ToBitmap()})
        End Sub

        Public Shared Sub AddImageColumnToDG(dg As DataGridView, name As String, image As Image, width As Integer)
            dg.Columns.Add(New DataGridViewImageColumn With {.Name = name, .HeaderText = "", .Width = width, .Image = image})
        End Sub

        Public Shared Function GetIdentFromPNR(ds As TORTERIODataSource, pnr As String) As String
            Return ds.GetValue("select rtrim(ident) from t_fms_person where pnr=@pnr", ds.GetNewParameter("@pnr", Left(If(pnr, "").Trim(), 7)))
        End Function

        ''' <summary>A date as the host stores it: yyyyMMddHHmmss.</summary>
        Public Shared Function ToX14Date(d As Date) As String
            Return d.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        End Function

        Public Shared Function FromX14Date(value As Object) As Date
            Dim s = If(value Is Nothing OrElse value Is DBNull.Value, "", value.ToString().Trim())
            If s.Length < 8 OrElse s.StartsWith("00000000") Then Return Date.Today
            Return Date.ParseExact(s.PadRight(14, "0"c).Substring(0, 14), "yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        End Function

        Public Shared Sub InsertLeerzeileToDatatable(dt As DataTable, idCol As String, textCol As String, text As String)
            Dim r = dt.NewRow()
            r(idCol) = -1
            r(textCol) = text
            dt.Rows.InsertAt(r, 0)
        End Sub
    End Class

    Public Class FMPerson
        ''' <summary>The names of a list of PNRs (7 digits each, any separator), joined with sep.</summary>
        Public Shared Function PNRs2Names(ds As TORTERIODataSource, pnrs As Object, sep As String) As String
            If pnrs Is Nothing OrElse pnrs Is DBNull.Value Then Return ""
            Dim names As New List(Of String)
            For Each p In CStr(pnrs).Split(New Char() {";"c, ","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim n = ds.GetValue("select rtrim(name) from t_fms_person where pnr=@pnr", ds.GetNewParameter("@pnr", p.Trim()))
                names.Add(If(n = "", p.Trim(), n))
            Next
            Return String.Join(sep, names)
        End Function
    End Class

    Public Class FMObjektLayer
        ''' <summary>The name of the CAFM carer with this PNR.</summary>
        Public Shared Function GetCAFMObjektbetreuerByPNR(ds As TORTERIODataSource, pnr As Object) As String
            Return FMPerson.PNRs2Names(ds, pnr, ", ")
        End Function
    End Class

    Public Class FMLiegenschaftsLayer
        Public Shared Function GetAlleLiegenschaften(ds As TORTERIODataSource, orderColumn As String) As DataTable
            Dim col = If(orderColumn = "liegid", "liegid", "wirtschaftskoerper")
            Return ds.RunQuery("select liegid, wirtschaftskoerper, liegid || ' ' || coalesce(wirtschaftskoerper,'') || coalesce(', ' || adresse,'') as adresse, sapnr from t_liegenschaft order by " & col)
        End Function
    End Class

    Public Class FMFirmen
        Public Shared Function GetAnsprechpartnerByFirmenID(ds As TORTERIODataSource, firmenId As Integer) As DataTable
            Return ds.RunQuery("select a.autoid as anspid, f.firma, a.ansprechperson, a.funktion, a.email, a.telefon, a.mobil, a.fax, a.anmerkung from t_firmenverwaltung_ansprechpartner a join t_firmenverwaltung f on f.autoid=a.firmenid where a.firmenid=@id order by a.ansprechperson", ds.GetNewParameter("@id", firmenId))
        End Function

        Public Shared Function GetAnsprechpartnerByAnsprechpartnerID(ds As TORTERIODataSource, id As String) As DataRow
            Dim n As Integer
            If Not Integer.TryParse(id, n) Then Return Nothing
            Return ds.GetFirstRow("select * from t_firmenverwaltung_ansprechpartner where autoid=@id", ds.GetNewParameter("@id", n))
        End Function
    End Class

    Public Class FMWebLayer
        Public Shared Function GetRKVViewWebURL(ds As TORTERIODataSource) As String
            Return PropertyService.Get(Of String)("RKVView.WebURL", "")
        End Function
    End Class

    Partial Public Class FMProjektLayer
        ''' <summary>The PNRs of the site managers assigned to the department head with this PNR.</summary>
        Public Shared Function GetBauleiterPNRsFromRefLtg(ds As TORTERIODataSource, pnr As String) As List(Of String)
            Dim dt = ds.RunQuery("select z.bauleiterpnr from t_baup_referatszuweisungen z join t_baup_referatsleiter r on r.autoid=z.referatsleiterid where r.referatsleiterpnr=@pnr", ds.GetNewParameter("@pnr", pnr))
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString().Trim()).Where(Function(s) s <> "").Distinct().ToList()
        End Function

        ''' <summary>A number as the host shows amounts: two decimals, German grouping.</summary>
        Public Shared Function AnzeigeDoubleWerte(value As String) As String
            Dim d As Double
            If Not Double.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return value
            Return d.ToString("N2", CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Writes the project evaluation (every project with its SAP totals) as a tab-separated file.</summary>
        Public Shared Sub ExcelReportAusgabe(ds As TORTERIODataSource, path As String)
            Dim dt = ds.RunQuery("select p.projektnr, p.projektname, p.rkv_id, sum(s.budget) as budget, sum(s.abg_gesamt) as abg_gesamt from t_baup_projektdaten p left join t_baup_sap_projekte s on substring(s.projektdefinition,4,20)=p.projektnr and s.psp_element_identifikation=s.projektdefinition group by p.projektnr, p.projektname, p.rkv_id order by p.projektnr")
            Using w As New StreamWriter(path, False, Text.Encoding.UTF8)
                w.WriteLine(String.Join(vbTab, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each r As DataRow In dt.Rows
                    w.WriteLine(String.Join(vbTab, r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.CurrentCulture))))
                Next
            End Using
        End Sub

        ''' <summary>One SAP row of a new project: definition (LH./UH. + number), PSP element, template text, year, responsible, grouping, description.</summary>
        Public Shared Sub InsertSAPProjektData(ds As TORTERIODataSource, projektdefinition As String, pspElement As String, pspBezeichnung As String, jahr As String, veranwPnr As String, gruppierung As String, bezeichnung As String)
            ds.ExcecuteNonQuery("insert into t_baup_sap_projekte (projektdefinition, psp_element_identifikation, psp_bezeichnung, jahr, veranw_pnr, gruppierung, projektbezeichnung, veranw_bezeichnung, systemstatus, beginn, ende, budget, schaetzkosten, auftragsstand, obligo, zu_vergeben, abg_sachkosten, abg_gesamt) values (@pdef, @psp, @pspbez, @jahr, @pnr, @grp, @bez, (select rtrim(name) from t_fms_person where pnr=@pnr7), 'FREI', '00000000', '00000000', 0, 0, 0, 0, 0, 0, 0)",
                ds.GetNewParameter("@pdef", projektdefinition), ds.GetNewParameter("@psp", pspElement), ds.GetNewParameter("@pspbez", pspBezeichnung), ds.GetNewParameter("@jahr", jahr),
                ds.GetNewParameter("@pnr", veranwPnr), ds.GetNewParameter("@pnr7", Left(veranwPnr, 7)), ds.GetNewParameter("@grp", gruppierung), ds.GetNewParameter("@bez", bezeichnung))
        End Sub

        ''' <summary>The project row of a manually created project.</summary>
        Public Shared Sub InsertProjektData(ds As TORTERIODataSource, pnr As String, projektnr As String, liegenschaft As Object, bezeichnung As String, status As Integer, x14date As String)
            ds.ExcecuteNonQuery("insert into t_baup_projektdaten (projektnr, projektname, rkv_id, projektleiter, projektbeginn, manuelleanlage) values (@nr, @name, @rkv, @pnr, @beginn, true)",
                ds.GetNewParameter("@nr", projektnr), ds.GetNewParameter("@name", bezeichnung), ds.GetNewParameter("@rkv", Convert.ToString(liegenschaft)),
                ds.GetNewParameter("@pnr", pnr & ";"), ds.GetNewParameter("@beginn", Left(x14date, 8)))
        End Sub

    End Class

    ''' <summary>Writes one row: the added data columns, and for updates the where columns. The data columns
    ''' stay after an insert, so further columns and another insert write a fuller row.</summary>
    Public Class InsertUpateManager
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Table As String
        Private ReadOnly m_Data As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly m_Where As New List(Of KeyValuePair(Of String, Object))

        Public Sub New(ds As TORTERIODataSource, table As String)
            m_ds = ds
            m_Table = table
        End Sub

        Public Sub AddDataParameter(column As String, value As Object)
            m_Data.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub

        Public Sub AddWhereParameter(column As String, value As Object)
            m_Where.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub

        Private Function Par(prefix As String, i As Integer, value As Object) As DbParameter
            If TypeOf value Is Date? Then value = DirectCast(value, Date?).Value
            Return m_ds.GetNewParameter("@" & prefix & i, If(value, DBNull.Value))
        End Function

        Public Function PerformInsert() As Integer
            Dim pars = m_Data.Select(Function(kv, i) Par("d", i, kv.Value)).ToArray()
            Dim sql = String.Format("insert into {0} ({1}) values ({2})", m_Table, String.Join(",", m_Data.Select(Function(kv) kv.Key)), String.Join(",", pars.Select(Function(p) p.ParameterName)))
            Return m_ds.ExcecuteNonQuery(sql, pars)
        End Function

        Public Function PerformUpdate() As Integer
            Dim pars = m_Data.Select(Function(kv, i) Par("d", i, kv.Value)).ToList()
            Dim wpars = m_Where.Select(Function(kv, i) Par("w", i, kv.Value)).ToList()
            Dim sql = String.Format("update {0} set {1} where {2}", m_Table,
                String.Join(",", m_Data.Select(Function(kv, i) kv.Key & "=" & pars(i).ParameterName)),
                If(m_Where.Count = 0, "1=1", String.Join(" and ", m_Where.Select(Function(kv, i) kv.Key & "=" & wpars(i).ParameterName))))
            Dim n = m_ds.ExcecuteNonQuery(sql, pars.Concat(wpars).ToArray())
            m_Data.Clear()
            m_Where.Clear()
            Return n
        End Function
    End Class
End Namespace

Namespace TORTERIO.BLL.PM.Parameters
    ''' <summary>A reminder: id, text, program, area, row id, owner text and the date (yyyyMMddHHmmss).</summary>
    Public Class Termin
        Public Sub New(id As String, text As String, prog As String, area As String, autoid As Integer, zuIdText As String, datum As String)
            Me.ID = id : Me.Text = text : Me.Prog = prog : Me.Area = area : Me.AutoID = autoid : Me.ZuIdText = zuIdText : Me.Datum = datum
        End Sub
        Public ReadOnly Property ID As String
        Public ReadOnly Property Text As String
        Public ReadOnly Property Prog As String
        Public ReadOnly Property Area As String
        Public ReadOnly Property AutoID As Integer
        Public ReadOnly Property ZuIdText As String
        Public ReadOnly Property Datum As String
    End Class
End Namespace


Namespace TORTERIO.BLL.Common
    Public Class ObjectKeyProvider
        Public Shared Function GetFloorIds_FromROOMs_SQLIn() As String
            Return ""
        End Function
        Public Shared Function GetRKVIds_FromCurrentSel_SQLIn(kind As String) As String
            Return ""
        End Function
    End Class
End Namespace

Namespace TORTERIO.RKVView
    Public Class RKVSecPolicy
        Public Enum GroupEnum
            DATEN_ADMIN = 100
            GRACO = 200
        End Enum
    End Class
End Namespace

Namespace TORTERIO.RKVView.CommonUIControls.Tools
    ''' <summary>Binds grids to their data: Register prepares a grid, Fill binds a table or view.</summary>
    Public Class DataGridViewServiceProvider
        Public Shared Sub Register(dg As DataGridView)
            dg.AutoGenerateColumns = False
        End Sub

        Public Shared Sub Fill(dg As DataGridView, data As Object)
            dg.DataSource = data
        End Sub
    End Class
End Namespace

Namespace QRCode
    ''' <summary>Draws a QR code through the QRCoder package.</summary>
    Public Class QRCode
        Public Enum BorderSize
            None = 0
            Small = 1
            Medium = 2
            Large = 4
        End Enum

        Public Shared Function GetQRCode(text As String, size As Integer, border As BorderSize) As Image
            Using gen As New QRCoder.QRCodeGenerator()
                Using data = gen.CreateQrCode(text, QRCoder.QRCodeGenerator.ECCLevel.M)
                    Using code As New QRCoder.QRCode(data)
                        Return code.GetGraphic(If(size > 0, size, 5), Color.Black, Color.White, border <> BorderSize.None)
                    End Using
                End Using
            End Using
        End Function
    End Class
End Namespace
