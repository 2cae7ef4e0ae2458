''' <summary>ZalnoNia.exe started under mono with its own data root, for the jobs that need a new start.</summary>
Friend Class ProgramProcess
    Implements IDisposable

    Public ReadOnly Root As TestRoot
    Public ReadOnly Run As Process

    Public Sub New(ByVal root As TestRoot, ParamArray arguments() As String)
        Me.Root = root
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZalnoNia.exe") & """ " & String.Join(" ", arguments)) With {.UseShellExecute = False}
        start.EnvironmentVariables("TELTANOR_DATAROOT") = root.Path
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Run = Process.Start(start)
    End Sub

    ''' <summary>Waits for a visible window with that title and presses keys in it (xdotool's names).</summary>
    Public Shared Function Answer(ByVal title As String, ByVal keys As String) As Boolean
        Using search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --onlyvisible --name """ & title & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            If Not search.WaitForExit(30000) Then
                search.Kill()
                Return False
            End If
            Dim window As String = search.StandardOutput.ReadLine
            RunningProgram.Xdotool("windowactivate --sync " & window)
            RunningProgram.Xdotool("key --window " & window & " " & keys)
        End Using
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Run.HasExited Then Run.Kill()
        Root.Dispose()
    End Sub
End Class
