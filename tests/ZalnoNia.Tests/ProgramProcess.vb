''' <summary>ZalnoNia.exe started under mono with its own data root, for the jobs that need a new start.</summary>
Friend Class ProgramProcess
    Implements IDisposable

    Public ReadOnly Root As TestRoot
    Public ReadOnly Run As Process
    ' the document searches the log told of when the last request was posted
    Private _SearchesShown As Integer

    Public Sub New(ByVal root As TestRoot, ParamArray arguments() As String)
        Me.Root = root
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZalnoNia.exe") & """ " & String.Join(" ", arguments)) With {.UseShellExecute = False}
        start.EnvironmentVariables("TELTANOR_DATAROOT") = root.Path
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' the user's settings file and registry lie in the data root
        start.EnvironmentVariables("XDG_DATA_HOME") = root.Path
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = IO.Path.Combine(root.Path, "registry")
        Run = Process.Start(start)
    End Sub

    ''' <summary>Waits for a visible window whose title matches (a regular expression) and presses keys in it (xdotool's names).</summary>
    Public Shared Function Answer(ByVal title As String, ByVal keys As String, Optional ByVal settleMilliseconds As Integer = 0) As Boolean
        Using search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --onlyvisible --name """ & title & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            If Not search.WaitForExit(30000) Then
                search.Kill()
                Return False
            End If
            Dim window As String = search.StandardOutput.ReadLine
            Threading.Thread.Sleep(settleMilliseconds)
            RunningProgram.Xdotool("mousemove 0 0")
            RunningProgram.Xdotool("windowfocus --sync " & window)
            RunningProgram.Xdotool("key --delay 200 " & keys)
        End Using
        Return True
    End Function

    ''' <summary>Posts a help request to this program's server queue, as the README shows.</summary>
    Public Sub Request(ByVal request As String)
        _SearchesShown = SearchesShown()
        File.AppendAllText(IO.Path.Combine(Root.Path, "xds", "helprequests.txt"), request & vbLf)
    End Sub

    ''' <summary>Presses keys in the main window once it shows the document search.</summary>
    Public Function KeysInMainWindow(ByVal keys As String) As Boolean
        ' the request that shows it pumps messages until the search has its program, so the keys wait for that
        Return TestRoot.WaitFor(Function() SearchesShown() > _SearchesShown) AndAlso Answer("^All Documents .*TELTANOR/OASIS", keys, 500)
    End Function

    Private Function SearchesShown() As Integer
        Return Root.Log.Split({"ucsearch-Showprogram"}, StringSplitOptions.None).Length - 1
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Run.HasExited Then Run.Kill()
        Root.Dispose()
    End Sub
End Class
