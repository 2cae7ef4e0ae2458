''' <summary>The documentation server stand-in, started once for the tests that download.</summary>
Friend Class DocServer
    Public Const Port As Integer = 8444
    Private Shared _Run As Process
    ''' <summary>
    ''' Every line the stub prints: its "Serving" line and one "200 " or "404 " line per request;
    ''' locked because output events arrive off the test thread.
    ''' </summary>
    Public Shared ReadOnly Requests As New List(Of String)
    ' the id of the server this run started
    Private Shared ReadOnly IdFile As String = Path.Combine(Path.GetTempPath(), "zalnonia-docserver-" & Port & ".id")

    Public Shared Sub EnsureRunning()
        If _Run IsNot Nothing Then Exit Sub
        ' the server of a test host that was stopped
        If File.Exists(IdFile) Then
            Try
                ' Kills the server a stopped test host left behind, whose id is still in IdFile;
                ' ArgumentException means that process is already gone.
                Process.GetProcessById(CInt(File.ReadAllText(IdFile))).Kill()
            Catch ex As ArgumentException
            End Try
        End If
        Dim start As New ProcessStartInfo("mono", IO.Path.Combine(TestRoot.Repository, "stubs", "docserver", "bin", "Debug", "net48", "DocServer.exe") & " " & Port & " " & TestRoot.Content) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        _Run = Process.Start(start)
        AddHandler _Run.OutputDataReceived, Sub(sender, e)
                                                SyncLock Requests
                                                    If e.Data IsNot Nothing Then Requests.Add(e.Data)
                                                End SyncLock
                                            End Sub
        ' Reading starts only after the handler is attached, so no line is missed.
        _Run.BeginOutputReadLine()
        File.WriteAllText(IdFile, _Run.Id.ToString)
        ' The stub prints "Serving" after its listener has started, so requests made after this
        ' reach it.
        TestRoot.WaitFor(Function() Count("Serving") > 0)
    End Sub

    Public Shared Sub [Stop]()
        If _Run Is Nothing Then Exit Sub
        _Run.Kill()
        ' Deleting the id file keeps the next run from killing a process by a stale id.
        File.Delete(IdFile)
    End Sub

    Public Shared Function Count(ByVal text As String) As Integer
        SyncLock Requests
            ' Counts matching lines, e.g. Count("mtus_manual.pdf.qzip") counts each request for
            ' that file, 404s included.
            Return Requests.Where(Function(r) r.Contains(text)).Count
        End SyncLock
    End Function
End Class

''' <summary>The run's framework, which ends the documentation server when the run ends.</summary>
Public Class TestRun
    Inherits Xunit.Sdk.XunitTestFramework
    Implements IDisposable

    Public Sub New(ByVal messageSink As Abstractions.IMessageSink)
        MyBase.New(messageSink)
    End Sub

    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        DocServer.Stop()
        MyBase.Dispose()
    End Sub
End Class
