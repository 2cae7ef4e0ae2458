''' <summary>The documentation server stand-in, started once for the tests that download.</summary>
Friend Class DocServer
    Public Const Port As Integer = 8444
    Private Shared _Run As Process
    Public Shared ReadOnly Requests As New List(Of String)

    Public Shared Sub EnsureRunning()
        If _Run IsNot Nothing Then Exit Sub
        Dim start As New ProcessStartInfo("mono", IO.Path.Combine(TestRoot.Repository, "stubs", "docserver", "bin", "Debug", "net48", "DocServer.exe") & " " & Port & " " & TestRoot.Content) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        _Run = Process.Start(start)
        AddHandler _Run.OutputDataReceived, Sub(sender, e)
                                                SyncLock Requests
                                                    If e.Data IsNot Nothing Then Requests.Add(e.Data)
                                                End SyncLock
                                            End Sub
        _Run.BeginOutputReadLine()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() _Run.Kill()
        TestRoot.WaitFor(Function() Count("Serving") > 0)
    End Sub

    Public Shared Function Count(ByVal text As String) As Integer
        SyncLock Requests
            Return Requests.Where(Function(r) r.Contains(text)).Count
        End SyncLock
    End Function
End Class
