''' <summary>A data root laid out as setup.sh does, in a new lower-case temp folder.</summary>
Friend Class TestRoot
    Implements IDisposable

    ''' <summary>
    ''' Only the first eight characters of a new GUID are used; the N format keeps them free of
    ''' dashes and in lower case.
    ''' </summary>
    Public ReadOnly Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "zntest" & Guid.NewGuid.ToString("N").Substring(0, 8))

    ''' <param name="catalogue">lay the sample catalogue in docs, dated now, so nothing is downloaded</param>
    Public Sub New(ByVal catalogue As Boolean, Optional ByVal documentServerPort As Integer = DocServer.Port)
        Setup()
        ' The document URL points at the local document server, so the program fetches documents
        ' from it.
        File.WriteAllText(IO.Path.Combine(Path, "xds", "settings_jdoe_zalnonia.txt"), "GENERAL|documenturl|localhost:" & documentServerPort & "/release/gold/docs/" & vbLf)
        ' the sample's active survey is marked taken, so no announcement question blocks a run
        File.WriteAllText(IO.Path.Combine(Path, "updates", "zalnoniasurv01"), "Done")
        If catalogue Then
            Dim checksums As New List(Of String)
            For Each source As String In Directory.GetFiles(Content)
                ' Only files whose names start with help are copied into docs, but every content
                ' file gets a checksum line of name, MD5 and length joined by bars.
                If IO.Path.GetFileName(source).StartsWith("help") Then File.Copy(source, IO.Path.Combine(Path, "docs", IO.Path.GetFileName(source)))
                checksums.Add(IO.Path.GetFileName(source) & "|" & New GUI.Controls.QZIPandMD5().MD5File3(source) & "|" & New FileInfo(source).Length)
            Next
            File.WriteAllLines(IO.Path.Combine(Path, "docs", "checksums.txt"), checksums)
        End If
    End Sub

    ''' <summary>Runs setup.sh on this data root, as the start command does.</summary>
    Public Sub Setup()
        Dim start As New ProcessStartInfo("bash", IO.Path.Combine(Repository, "setup.sh")) With {.UseShellExecute = False}
        start.EnvironmentVariables("TELTANOR_DATAROOT") = Path
        Process.Start(start).WaitForExit()
    End Sub

    Public Shared ReadOnly Property Content As String
        Get
            Return IO.Path.Combine(Repository, "stubs", "docserver", "content")
        End Get
    End Property

    Public Shared ReadOnly Property Repository As String
        Get
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            ' Climbs from the test binaries' folder until a folder holds setup.sh; TrimEnd drops a
            ' trailing slash so that GetDirectoryName goes up one level.
            Do Until File.Exists(IO.Path.Combine(folder, "setup.sh"))
                folder = IO.Path.GetDirectoryName(folder.TrimEnd("/"c))
            Loop
            Return folder
        End Get
    End Property

    Public Function Log() As String
        Dim fileName As String = IO.Path.Combine(Path, "log", "ZalnoNia.log")
        If Not File.Exists(fileName) Then Return ""
        ' FileShare.ReadWrite lets the log be read while the program still has it open for
        ' writing.
        Using reader As New StreamReader(New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return reader.ReadToEnd
        End Using
    End Function

    ''' <summary>Waits up to 30 seconds for the condition.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        ' The condition is checked before the deadline, so one that already holds returns at once;
        ' after that it is checked every 200 milliseconds.
        Do Until condition()
            If Now > until Then Return False
            Threading.Thread.Sleep(200)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' An IOException, such as one from a file that is still held open, leaves the folder
        ' behind instead of failing the test.
        Try
            Directory.Delete(Path, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
