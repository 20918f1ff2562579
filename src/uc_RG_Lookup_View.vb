''' <summary>
''' Holds a user control class with a single button click handler.
''' </summary>
Public Class uc_RG_Lookup_View

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click



    End Sub
End Class
