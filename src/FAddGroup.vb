''' <summary>
''' Asks for the name of a new project group. OK returns DialogResult.OK with the typed name in
''' m_GroupName; the caller rejects a blank name.
''' </summary>
Public Class FAddGroup
    Public m_GroupName As String = ""

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        m_GroupName = tbGroupName.Text.Trim()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
