''' <summary>An xdg-open of the test's own, first on PATH while it is in use: it records the file it is asked to open.</summary>
Public Class XdgOpen
    Implements IDisposable
    Private ReadOnly m_Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "garlaren-xdg-" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly m_Path As String = Environment.GetEnvironmentVariable("PATH")

    ''' <param name="seconds">How long the started program stays open after recording the file (as a viewer does until it is closed).</param>
    Public Sub New(Optional seconds As Integer = 0)
        Dim script = IO.Path.Combine(m_Dir, "xdg-open")
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & m_Dir & "/opened'" & vbLf & "sleep " & seconds & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & script).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", m_Dir & ":" & m_Path)
    End Sub

    ''' <summary>The files opened so far, once there are count of them (at most ten seconds later).</summary>
    Public Function Opened(count As Integer) As String()
        Dim log = IO.Path.Combine(m_Dir, "opened"), t = Now
        While (Not IO.File.Exists(log) OrElse IO.File.ReadAllLines(log).Length < count) AndAlso (Now - t).TotalSeconds < 10
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return If(IO.File.Exists(log), IO.File.ReadAllLines(log), {})
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", m_Path)
        IO.Directory.Delete(m_Dir, True)
    End Sub
End Class
