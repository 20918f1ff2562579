''' <summary>
''' Grid column whose cells are edited with a DateTimePicker through CalendarCell.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn
    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Ensure that the cell used for the template is a CalendarCell.
            If (value IsNot Nothing) AndAlso Not GetType(CalendarCell).IsAssignableFrom(value.[GetType]()) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class

Public Class CalendarCell
    Inherits DataGridViewTextBoxCell
    Private m_EditControl As CalendarEditingControl

    Public Sub New()
        ' "d" is the short date pattern, which matches the ToShortDateString text the editing
        ' control reports.
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' Set the value of the editing control to the current cell value. Mono's text box cell
        ' would put its own text box in place of the picker, so there the base is left out.
        If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)

        ' This cast holds because EditType makes the grid create a CalendarEditingControl.
        Dim ctl = DirectCast(DataGridView.EditingControl, CalendarEditingControl)

        Try
            ' A DBNull, Nothing or unparsable value leaves the picker at its current date, and
            ' the exception is swallowed.
            If Not IsDBNull(Value) Then
                ctl.Value = CDate(Value.ToString)
            End If
        Catch ex As Exception

        End Try

        ' The handler is removed before it is added, and OnLeave removes it again, so handlers
        ' do not pile up if the grid reuses the editing control for later edits of this cell.
        RemoveHandler ctl.KeyDown, AddressOf CalendarEditingControl_KeyDown
        AddHandler ctl.KeyDown, AddressOf CalendarEditingControl_KeyDown
        m_EditControl = ctl
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' Return the type of the editing control that CalendarCell uses.
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Return the type of the value that CalendarCell contains.
            Return GetType(DateTime)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' Use the current date and time as the default value.
            Return DateTime.Now
        End Get
    End Property

    Protected Overrides Sub OnLeave(ByVal rowIndex As Integer, ByVal throughMouseClick As Boolean)

        ' When the cell finishes editing, unsubscribe from the
        ' KeyDown event.
        If m_EditControl IsNot Nothing Then
            RemoveHandler m_EditControl.KeyDown, AddressOf CalendarEditingControl_KeyDown
        End If

        MyBase.OnLeave(rowIndex, throughMouseClick)
    End Sub

    Private Sub CalendarEditingControl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' When the DELETE key is pressed, clear the cell.
        Try
            ' Delete and Backspace both clear the cell and detach the editing control. Errors
            ' are swallowed.
            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                Value = String.Empty
                Me.DetachEditingControl()
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class

''' <summary>
''' DateTimePicker hosted as the DataGridView editing control for CalendarCell.
''' </summary>
Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        Me.Format = DateTimePickerFormat.[Short]
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored. An unparsable string shows a message
            ' and leaves Value unchanged.
            If TypeOf value Is [String] Then
                Try
                    ' This will throw an exception of the string is 
                    ' null, empty, or not in the format of a date.
                    Me.Value = DateTime.Parse(CStr(value))
                Catch
                    MsgBox("Das eingegebene Datum hat kein gültiges Format!")
                End Try
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value.ToShortDateString()
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Only these navigation keys stay with the picker, and every other key goes to the
            ' grid. dataGridViewWantsInputKey is not consulted.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.[End], Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base member so the interface gets the picker's own cursor.
    ''' </summary>
    Public Shadows ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' EditingControlDataGridView must already be set before any value change, because
    ''' NotifyCurrentCellDirty is called on it here.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell has changed.
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub


End Class
