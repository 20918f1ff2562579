' Stand-in for Excel, which the plug-in drives late-bound through CreateObject("Excel.Application"):
' it keeps the cells of its workbooks, reads and writes ranges (Value2 as 1-based arrays), saves a
' workbook as a tab-separated file, opens such a file, and shows the active sheet in a window
' while Visible.

Namespace Excel
    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private m_Visible As Boolean
        Private m_Window As Form
        Public ReadOnly Workbooks As New Workbooks(Me)

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                Refresh()
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Last
            End Get
        End Property

        Public ReadOnly Property Worksheets(index As Integer) As Worksheet
            Get
                Return ActiveWorkbook.Worksheets(index)
            End Get
        End Property

        Public Sub Quit()
            ' Quit only closes the display window, and the workbooks and their cells stay, whereas
            ' Excel's Quit ends the application.
            If m_Window IsNot Nothing Then m_Window.Close()
            m_Window = Nothing
        End Sub

        ''' <summary>Shows the active sheet's cells while the application is visible.</summary>
        Friend Sub Refresh()
            If Not m_Visible OrElse ActiveWorkbook Is Nothing Then Return
            If m_Window Is Nothing OrElse m_Window.IsDisposed Then
                m_Window = New Form With {.Text = "Excel", .Width = 900, .Height = 500, .Name = "ExcelWindow"}
                m_Window.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "dgCells"})
                m_Window.Show()
            End If
            m_Window.Text = "Excel - " & ActiveWorkbook.Name
            DirectCast(m_Window.Controls("dgCells"), DataGridView).DataSource = ActiveWorkbook.Worksheets(1).ToTable()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly m_App As Application
        Private ReadOnly m_Books As New List(Of Workbook)

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Workbook
            Get
                Return m_Books(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Books.Count
            End Get
        End Property

        Friend ReadOnly Property Last As Workbook
            Get
                Return m_Books.LastOrDefault()
            End Get
        End Property

        Public Function Add() As Workbook
            Dim b As New Workbook(m_App, "Mappe" & (m_Books.Count + 1))
            m_Books.Add(b)
            m_App.Refresh()
            Return b
        End Function

        ''' <summary>Opens a tab-separated file, one row per line.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim b As New Workbook(m_App, Path.GetFileName(Filename))
            Dim lines = File.ReadAllLines(Filename)
            For r = 0 To lines.Length - 1
                Dim cells = lines(r).Split(ControlChars.Tab)
                For c = 0 To cells.Length - 1
                    ' Each cell keeps the text as read, whereas Excel turns numeric text into
                    ' numbers when it opens a text file.
                    If cells(c) <> "" Then b.Worksheets(1).SetCell(r + 1, c + 1, cells(c))
                Next
            Next
            m_Books.Add(b)
            m_App.Refresh()
            Return b
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly m_App As Application
        Private ReadOnly m_Sheets As New List(Of Worksheet)
        Public ReadOnly Property Name As String

        Friend Sub New(app As Application, name As String)
            m_App = app
            Me.Name = name
            m_Sheets.Add(New Worksheet(app))
        End Sub

        Public ReadOnly Property Worksheets(index As Integer) As Worksheet
            Get
                Return m_Sheets(index - 1)
            End Get
        End Property

        ''' <summary>Writes the first sheet's cells as a tab-separated file.</summary>
        Public Sub SaveAs(FileName As String)
            ' The file name's extension is ignored, whereas Excel's SaveAs without a FileFormat
            ' writes its default workbook format.
            Dim t = m_Sheets(0).ToTable()
            File.WriteAllLines(FileName, t.Rows.Cast(Of DataRow).Select(Function(r) String.Join(ControlChars.Tab, r.ItemArray.Select(Function(v) Convert.ToString(v)))))
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly m_App As Application
        Private ReadOnly m_Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Friend ReadOnly NumberFormats As New Dictionary(Of Integer, String)

        Friend Sub New(app As Application)
            m_App = app
        End Sub

        ''' <summary>
        ''' This does nothing here, whereas in Excel it selects the sheet.
        ''' </summary>
        Public Sub [Select]()
        End Sub

        Friend Function GetCell(row As Integer, col As Integer) As Object
            Dim v As Object = Nothing
            m_Cells.TryGetValue(Tuple.Create(row, col), v)
            Return v
        End Function

        Friend Sub SetCell(row As Integer, col As Integer, value As Object)
            If value Is Nothing OrElse value Is DBNull.Value OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                m_Cells.Remove(Tuple.Create(row, col))
            Else
                m_Cells(Tuple.Create(row, col)) = value
            End If
        End Sub

        Friend Sub Changed()
            m_App.Refresh()
        End Sub

        Public Function Range(address As String) As Range
            ' A column-only address such as "A:B" spans rows 1 to the last used row, not every row
            ' of the sheet as in Excel; an address that does not match gives column 0 instead of
            ' Excel's error.
            Dim m = Regex.Match(address.ToUpperInvariant(), "^([A-Z]+)(\d*)(?::([A-Z]+)(\d*))?$")
            Dim c1 = ColumnNumber(m.Groups(1).Value)
            Dim c2 = If(m.Groups(3).Success, ColumnNumber(m.Groups(3).Value), c1)
            Dim r1 = If(m.Groups(2).Value = "", 1, CInt(m.Groups(2).Value))
            Dim r2 = If(m.Groups(4).Success AndAlso m.Groups(4).Value <> "", CInt(m.Groups(4).Value), If(m.Groups(2).Value = "", UsedRows(), r1))
            Return New Range(Me, r1, c1, r2, c2)
        End Function

        Public Function Columns(address As String) As Range
            Return Range(address)
        End Function

        Public ReadOnly Property UsedRange As Range
            Get
                ' The range always starts at A1 here, whereas Excel's UsedRange starts at the
                ' first used cell.
                Return New Range(Me, 1, 1, UsedRows(), Math.Max(1, If(m_Cells.Count = 0, 1, m_Cells.Keys.Max(Function(k) k.Item2))))
            End Get
        End Property

        Private Function UsedRows() As Integer
            Return If(m_Cells.Count = 0, 1, m_Cells.Keys.Max(Function(k) k.Item1))
        End Function

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim n = 0
            For Each ch In letters
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        ''' <summary>The used cells as a table, columns named A, B, …</summary>
        Friend Function ToTable() As DataTable
            Dim t As New DataTable()
            Dim used = UsedRange
            For c = 1 To used.LastColumn
                t.Columns.Add(If(c > 26, ChrW(64 + (c - 1) \ 26), "") & ChrW(65 + (c - 1) Mod 26), GetType(String))
            Next
            If m_Cells.Count = 0 Then Return t
            For r = 1 To used.LastRow
                t.Rows.Add(Enumerable.Range(1, used.LastColumn).Select(Function(c) Convert.ToString(GetCell(r, c))).ToArray())
            Next
            Return t
        End Function
    End Class

    Public Class Range
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_Row1, m_Col1, m_Row2, m_Col2 As Integer

        Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            m_Sheet = sheet : m_Row1 = row1 : m_Col1 = col1 : m_Row2 = row2 : m_Col2 = col2
        End Sub

        Friend ReadOnly Property LastRow As Integer
            Get
                Return m_Row2
            End Get
        End Property

        Friend ReadOnly Property LastColumn As Integer
            Get
                Return m_Col2
            End Get
        End Property

        ''' <summary>One cell's value, or a 1-based two-dimensional array for several cells.</summary>
        Public Property Value2 As Object
            Get
                If m_Row1 = m_Row2 AndAlso m_Col1 = m_Col2 Then Return m_Sheet.GetCell(m_Row1, m_Col1)
                Dim a = Array.CreateInstance(GetType(Object), {m_Row2 - m_Row1 + 1, m_Col2 - m_Col1 + 1}, {1, 1})
                For r = m_Row1 To m_Row2
                    For c = m_Col1 To m_Col2
                        a.SetValue(m_Sheet.GetCell(r, c), r - m_Row1 + 1, c - m_Col1 + 1)
                    Next
                Next
                Return a
            End Get
            Set(value As Object)
                Dim a = TryCast(value, Array)
                For r = m_Row1 To m_Row2
                    For c = m_Col1 To m_Col2
                        If a Is Nothing Then
                            m_Sheet.SetCell(r, c, value)
                        ElseIf r - m_Row1 + a.GetLowerBound(0) <= a.GetUpperBound(0) AndAlso c - m_Col1 + a.GetLowerBound(1) <= a.GetUpperBound(1) Then
                            m_Sheet.SetCell(r, c, a.GetValue(r - m_Row1 + a.GetLowerBound(0), c - m_Col1 + a.GetLowerBound(1)))
                        End If
                    Next
                Next
                m_Sheet.Changed()
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                ' This returns the same range, not the whole columns as in Excel.
                Return Me
            End Get
        End Property

        ''' <summary>The window's grid sizes its columns to their contents itself.</summary>
        Public Sub AutoFit()
            m_Sheet.Changed()
        End Sub

        ''' <summary>
        ''' Formats are only stored, per column, and never change how values are shown or saved; the
        ''' getter gives the first column's format, whereas Excel returns Null for a range with
        ''' mixed formats.
        ''' </summary>
        Public Property NumberFormat As String
            Get
                Dim f As String = Nothing
                m_Sheet.NumberFormats.TryGetValue(m_Col1, f)
                Return f
            End Get
            Set(value As String)
                For c = m_Col1 To m_Col2
                    m_Sheet.NumberFormats(c) = value
                Next
            End Set
        End Property
    End Class
End Namespace
