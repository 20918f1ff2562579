''' <summary>
''' Answers the message boxes the plug-in shows while a test runs: a timer on the test's thread
''' closes each open message box with the next queued answer (OK when none is queued) and keeps its text.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Private ReadOnly m_Timer As New Timer With {.Interval = 30}
    Private ReadOnly m_Answers As New Queue(Of DialogResult)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New(ParamArray answers As DialogResult())
        For Each a In answers
            m_Answers.Enqueue(a)
        Next
        AddHandler m_Timer.Tick, AddressOf Answer
        m_Timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(m_Answers.Count > 0, m_Answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub
End Class
