''' <summary>
''' A NumericUpDown whose Text setter ends as the .NET one does, with ChangingText cleared. Mono
''' leaves it set when a reformat wrote the same text, so the next Text assignment did not reach
''' Value.
''' </summary>
Public Class NumericUpDownText
    Inherits NumericUpDown

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
            ChangingText = False
        End Set
    End Property
End Class
