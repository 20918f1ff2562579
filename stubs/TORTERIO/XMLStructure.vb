' Stand-in for the host's data layer (TORTERIO.XMLStructure): runs the plug-in's T-SQL on
' PostgreSQL through Npgsql, with the generic rewrites described in shared/database.md.
Imports Npgsql
Imports NpgsqlTypes

Namespace TORTERIO.XMLStructure

    Public Class TORTERIODataSource
        Private ReadOnly m_Connection As String

        Public Sub New(connection As String)
            m_Connection = connection
        End Sub

        Public ReadOnly Property Connection As String
            Get
                Return m_Connection
            End Get
        End Property

        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            Dim p As New NpgsqlParameter(name, If(value, DBNull.Value))
            If TypeOf value Is String OrElse value Is Nothing OrElse value Is DBNull.Value Then p.NpgsqlDbType = NpgsqlDbType.Unknown
            Return p
        End Function

        Public Function RunQuery(sql As String, ParamArray p() As DbParameter) As DataTable
            Using con As New NpgsqlConnection(m_Connection)
                con.Open()
                Using cmd = MakeCommand(con, sql, p)
                    Dim dt As New DataTable()
                    Using da As New NpgsqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                    Return dt
                End Using
            End Using
        End Function

        Public Function ExcecuteNonQuery(sql As String, ParamArray p() As DbParameter) As Integer
            Using con As New NpgsqlConnection(m_Connection)
                con.Open()
                Using cmd = MakeCommand(con, sql, p)
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        Public Function GetFirstRow(sql As String, ParamArray p() As DbParameter) As DataRow
            Dim dt = RunQuery(sql, p)
            Return If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
        End Function

        Public Function GetValue(sql As String, ParamArray p() As DbParameter) As String
            Dim r = GetFirstRow(sql, p)
            If r Is Nothing OrElse r.IsNull(0) Then Return String.Empty
            Return CStr(r(0))
        End Function

        Private Function MakeCommand(con As NpgsqlConnection, sql As String, p() As DbParameter) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(Rewrite(sql), con)
            If p IsNot Nothing Then
                For Each par In p
                    If par Is Nothing Then Continue For
                    Dim copy = DirectCast(par, NpgsqlParameter).Clone()
                    copy.ParameterName = copy.ParameterName.TrimStart("@"c)
                    cmd.Parameters.Add(copy)
                Next
            End If
            cmd.CommandText = BlankUnionText(con, cmd)
            Return cmd
        End Function

        ''' <summary>The T-SQL constructs PostgreSQL does not take as written: convert(T,x), top N, [name].</summary>
        Public Shared Function Rewrite(sql As String) As String
            Dim sb As New StringBuilder()
            Dim i = 0
            Dim limit As String = Nothing
            While i < sql.Length
                Dim c = sql(i)
                If c = "'"c Then
                    Dim j = SkipString(sql, i)
                    sb.Append(sql, i, j - i) : i = j : Continue While
                End If
                If c = "["c Then
                    Dim j = sql.IndexOf("]"c, i)
                    If j > i Then sb.Append(""""c).Append(sql.Substring(i + 1, j - i - 1).ToLowerInvariant()).Append(""""c) : i = j + 1 : Continue While
                End If
                If IsWordStart(sql, i) Then
                    Dim m = Regex.Match(sql.Substring(i), "^convert\s*\(", RegexOptions.IgnoreCase)
                    If m.Success Then
                        Dim open = i + m.Length - 1
                        Dim close = MatchParen(sql, open)
                        Dim inner = sql.Substring(open + 1, close - open - 1)
                        Dim comma = TopLevelComma(inner)
                        sb.Append("cast(").Append(Rewrite(inner.Substring(comma + 1))).Append(" as ").Append(inner.Substring(0, comma).Trim()).Append(")")
                        i = close + 1 : Continue While
                    End If
                    m = Regex.Match(sql.Substring(i), "^top\s+(\d+)\s", RegexOptions.IgnoreCase)
                    If m.Success Then
                        limit = m.Groups(1).Value : i += m.Length : Continue While
                    End If
                End If
                sb.Append(c) : i += 1
            End While
            If limit IsNot Nothing Then sb.Append(" limit ").Append(limit)
            Return sb.ToString()
        End Function

        Private Shared Function IsWordStart(s As String, i As Integer) As Boolean
            Return i = 0 OrElse Not (Char.IsLetterOrDigit(s(i - 1)) OrElse s(i - 1) = "_"c)
        End Function

        Private Shared Function SkipString(s As String, i As Integer) As Integer
            Dim j = i + 1
            While j < s.Length
                If s(j) = "'"c Then
                    If j + 1 < s.Length AndAlso s(j + 1) = "'"c Then j += 2 : Continue While
                    Return j + 1
                End If
                j += 1
            End While
            Return s.Length
        End Function

        Private Shared Function MatchParen(s As String, open As Integer) As Integer
            Dim depth = 0
            Dim i = open
            While i < s.Length
                If s(i) = "'"c Then i = SkipString(s, i) : Continue While
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then
                    depth -= 1
                    If depth = 0 Then Return i
                End If
                i += 1
            End While
            Return s.Length - 1
        End Function

        Private Shared Function TopLevelComma(s As String) As Integer
            Dim depth = 0
            Dim i = 0
            While i < s.Length
                If s(i) = "'"c Then i = SkipString(s, i) : Continue While
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If s(i) = ","c AndAlso depth = 0 Then Return i
                i += 1
            End While
            Return -1
        End Function

        ''' <summary>
        ''' SQL Server turns a bare '' select item into 0 when another branch of the UNION makes
        ''' that column numeric; PostgreSQL refuses it. The branches are described to find those columns.
        ''' </summary>
        Private Shared Function BlankUnionText(con As NpgsqlConnection, cmd As NpgsqlCommand) As String
            Dim sql = cmd.CommandText
            Dim parts = SplitTopLevel(sql, "union")
            If parts.Count < 2 Then Return sql
            Dim orderBy = ""
            Dim last = parts(parts.Count - 1)
            Dim ob = FindTopLevel(last, "order")
            If ob >= 0 Then orderBy = last.Substring(ob) : parts(parts.Count - 1) = last.Substring(0, ob)
            Dim items As New List(Of List(Of String))
            For Each part In parts
                items.Add(SelectItems(part))
            Next
            Dim numeric As New HashSet(Of Integer)
            For b = 0 To parts.Count - 1
                If items(b) Is Nothing Then Return sql
                Using d As New NpgsqlCommand("select * from (" & StripAll(parts(b)) & ") as d__", con)
                    For Each p As NpgsqlParameter In cmd.Parameters
                        d.Parameters.Add(p.Clone())
                    Next
                    Try
                        Using r = d.ExecuteReader(CommandBehavior.SchemaOnly)
                            For col = 0 To r.FieldCount - 1
                                Dim t = r.GetFieldType(col)
                                If t IsNot GetType(String) AndAlso t IsNot GetType(Boolean) AndAlso t IsNot GetType(DateTime) AndAlso Not IsBlank(items(b), col) Then numeric.Add(col)
                            Next
                        End Using
                    Catch
                        Return sql
                    End Try
                End Using
            Next
            If numeric.Count = 0 Then Return sql
            Dim sb As New StringBuilder()
            For b = 0 To parts.Count - 1
                If b > 0 Then sb.Append(" union ")
                Dim part = parts(b)
                For Each col In numeric.OrderByDescending(Function(x) x)
                    If IsBlank(items(b), col) Then part = ReplaceItem(part, col)
                Next
                sb.Append(part)
            Next
            Return sb.Append(" ").Append(orderBy).ToString()
        End Function

        Private Shared Function StripAll(part As String) As String
            Return Regex.Replace(part, "^\s*all\s", " ", RegexOptions.IgnoreCase)
        End Function

        Private Shared Function IsBlank(items As List(Of String), col As Integer) As Boolean
            Return col < items.Count AndAlso Regex.IsMatch(items(col), "^\s*''\s*(as\s*\w+)?\s*$", RegexOptions.IgnoreCase)
        End Function

        Private Shared Function ReplaceItem(part As String, col As Integer) As String
            Dim start = FindTopLevel(part, "select") + 6
            Dim idx = 0
            Dim i = start
            Dim depth = 0
            Dim itemStart = start
            While i < part.Length
                If part(i) = "'"c Then i = SkipString(part, i) : Continue While
                If part(i) = "("c Then depth += 1
                If part(i) = ")"c Then depth -= 1
                If depth = 0 AndAlso (part(i) = ","c OrElse (IsWordStart(part, i) AndAlso Regex.IsMatch(part.Substring(i), "^from\b", RegexOptions.IgnoreCase))) Then
                    If idx = col Then
                        Dim item = part.Substring(itemStart, i - itemStart)
                        Return part.Substring(0, itemStart) & Regex.Replace(item, "''", " 0 ") & part.Substring(i)
                    End If
                    idx += 1
                    itemStart = i + 1
                End If
                i += 1
            End While
            Return part
        End Function

        Private Shared Function SelectItems(part As String) As List(Of String)
            Dim s = FindTopLevel(part, "select")
            If s < 0 Then Return Nothing
            Dim f = FindTopLevel(part, "from")
            If f < 0 Then f = part.Length
            Dim list As New List(Of String)
            Dim body = part.Substring(s + 6, f - s - 6)
            Dim depth = 0, i = 0, st = 0
            While i < body.Length
                If body(i) = "'"c Then i = SkipString(body, i) : Continue While
                If body(i) = "("c Then depth += 1
                If body(i) = ")"c Then depth -= 1
                If depth = 0 AndAlso body(i) = ","c Then list.Add(body.Substring(st, i - st)) : st = i + 1
                i += 1
            End While
            list.Add(body.Substring(st))
            Return list
        End Function

        Private Shared Function FindTopLevel(s As String, word As String) As Integer
            Dim depth = 0, i = 0
            While i < s.Length
                If s(i) = "'"c Then i = SkipString(s, i) : Continue While
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If depth = 0 AndAlso IsWordStart(s, i) AndAlso String.Compare(s, i, word, 0, word.Length, True) = 0 AndAlso
                   (i + word.Length >= s.Length OrElse Not Char.IsLetterOrDigit(s(i + word.Length))) Then Return i
                i += 1
            End While
            Return -1
        End Function

        Private Shared Function SplitTopLevel(s As String, word As String) As List(Of String)
            Dim res As New List(Of String)
            Dim rest = s
            Dim idx = FindTopLevel(rest, word)
            While idx >= 0
                res.Add(rest.Substring(0, idx))
                rest = rest.Substring(idx + word.Length)
                idx = FindTopLevel(rest, word)
            End While
            res.Add(rest)
            Return res
        End Function
    End Class

    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject
        Private ReadOnly m_Sources As New Dictionary(Of String, TORTERIODataSource)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(defaultSource As TORTERIODataSource)
            DefaultDataSource = defaultSource
        End Sub

        Public Property DefaultDataSource As TORTERIODataSource
        Public Property RootDWFPath As String

        Public Sub AddDataSource(name As String, ds As TORTERIODataSource)
            m_Sources(name) = ds
        End Sub

        Public Function GetDataSource(name As String) As TORTERIODataSource
            Dim ds As TORTERIODataSource = Nothing
            If m_Sources.TryGetValue(name, ds) Then Return ds
            Return DefaultDataSource
        End Function
    End Class
End Namespace
