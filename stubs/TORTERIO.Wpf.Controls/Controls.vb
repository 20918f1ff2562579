' Stand-ins for WPF controls the plug-in's windows name: the host's DataViewFilter
' (TORTERIO.Wpf.Controls), MahApps' NumericUpDown and Prism's DelegateCommand.

<Assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/controls", "MahApps.Metro.Controls")>

Namespace TORTERIO.Wpf.Controls
    ''' <summary>A text box that filters a DataView by its text.</summary>
    Public Class DataViewFilter
        Inherits TextBox
        Public Property View As System.Data.DataView

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If View Is Nothing Then Return
            Dim t = Text.Replace("'", "''")
            View.RowFilter = If(t = "", "", String.Join(" OR ", View.Table.Columns.Cast(Of System.Data.DataColumn).Select(Function(c) String.Format("Convert([{0}], 'System.String') LIKE '%{1}%'", c.ColumnName, t))))
        End Sub
    End Class
End Namespace

Namespace MahApps.Metro.Controls
    ''' <summary>
    ''' A plain text box here, without the spin buttons or the Minimum and Maximum of MahApps'
    ''' NumericUpDown.
    ''' </summary>
    Public Class NumericUpDown
        Inherits TextBox
        Public Property Value As Double?
            Get
                Dim d As Double
                If Double.TryParse(Text, d) Then Return d
                Return Nothing
            End Get
            Set(v As Double?)
                Text = If(v.HasValue, v.Value.ToString(), "")
            End Set
        End Property
    End Class
End Namespace

Namespace Microsoft.Practices.Prism.Commands
    Public Class DelegateCommand(Of T)
        Implements ICommand
        Private ReadOnly m_Execute As Action(Of T)
        Private ReadOnly m_CanExecute As Func(Of T, Boolean)

        Public Sub New(execute As Action(Of T), canExecute As Func(Of T, Boolean))
            m_Execute = execute
            m_CanExecute = canExecute
        End Sub

        ''' <summary>
        ''' CanExecuteChanged follows WPF's CommandManager requery here, unlike Prism's
        ''' DelegateCommand, which raises it through RaiseCanExecuteChanged.
        ''' </summary>
        Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
            AddHandler(value As EventHandler)
                AddHandler CommandManager.RequerySuggested, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler CommandManager.RequerySuggested, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
            End RaiseEvent
        End Event

        Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
            Return m_CanExecute Is Nothing OrElse m_CanExecute(CType(parameter, T))
        End Function

        Public Sub Execute(parameter As Object) Implements ICommand.Execute
            m_Execute(CType(parameter, T))
        End Sub
    End Class
End Namespace
