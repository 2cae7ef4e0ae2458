''' <summary>Starts of the program in a process of its own.</summary>
Public Class StartTests
    <Fact>
    Public Sub ABrokenCatalogueLineClearsTheDocumentsAndEndsTheProgram()
        Dim root As New TestRoot(catalogue:=True)
        ' The appended line is not a valid catalogue line, so loading the catalogue fails at
        ' start.
        File.AppendAllText(Path.Combine(root.Path, "docs", "helpqss.txt"), "zzzz:broken                     not a kind of line" & vbLf)
        Using zalnonia As New ProgramProcess(root)
            ' Answer waits for the error window by its title and presses Return; after that, the
            ' program must exit by itself within 30 seconds.
            Assert.True(ProgramProcess.Answer("Error:Help - Loading Config files", "Return"))
            Assert.True(zalnonia.Run.WaitForExit(30000))
            Assert.Empty(Directory.GetFiles(Path.Combine(root.Path, "docs")))
        End Using
    End Sub

    <Fact>
    Public Sub AnActiveSurveyAtStartShowsTheAnnouncementAndAsks()
        Dim root As New TestRoot(catalogue:=True)
        ' Deleting the marker that TestRoot writes makes the sample survey active again, so the
        ' announcement question comes up at start.
        File.Delete(Path.Combine(root.Path, "updates", "zalnoniasurv01"))
        Using zalnonia As New ProgramProcess(root)
            ' No, then No to viewing it later: it is marked as viewed
            Assert.True(ProgramProcess.Answer("^Show Announcement$", "Tab Return"))
            ' The pause lets the first window close, so the second Answer finds the next question
            ' and not the same window again.
            Threading.Thread.Sleep(1000)
            Assert.True(ProgramProcess.Answer("^Show Announcement$", "Tab Return"))
            Assert.True(TestRoot.WaitFor(Function() File.Exists(Path.Combine(root.Path, "updates", "zalnoniasurv01"))))
            Assert.False(File.Exists(Path.Combine(root.Path, "log", "exceptions.log")))
        End Using
    End Sub

    <Fact>
    Public Sub TheViewerChosenBeforeExitIsChosenAtTheNextStart()
        DocServer.EnsureRunning()
        Dim root As New TestRoot(catalogue:=True)
        ' Adobe's reader is registered, as a user with Acrobat has it
        Dim acrobat As String = Path.Combine(root.Path, "registry", "LocalMachine", "software", "microsoft", "windows", "currentversion", "app paths", "acrord32.exe")
        Directory.CreateDirectory(acrobat)
        ' The registry lies under the data root through MONO_REGISTRY_PATH, so this file gives the
        ' key's default value as the reader's executable name.
        File.WriteAllText(Path.Combine(acrobat, "values.xml"), "<values><value name="""" type=""string"">acrord32.exe</value></values>")
        Dim first As New ProgramProcess(root)
        first.Request("helpcmd|showmain")
        ' File > Select PDF Viewer > Classic Adobe Reader, then Exit
        Assert.True(first.KeysInMainWindow("alt+f Down Right Down Return F12"))
        ' The viewer choice is kept in a user.config under the data root; waiting for it before
        ' Kill makes sure the choice was written by the first process.
        Assert.True(TestRoot.WaitFor(Function() Directory.GetFiles(root.Path, "user.config", SearchOption.AllDirectories).Length > 0))
        first.Run.Kill()
        Using zalnonia As New ProgramProcess(root)
            ' The reader window comes up for this request only if the second start read back the
            ' choice from the first.
            zalnonia.Request("helpcmd|open^document|userguide")
            Assert.True(ProgramProcess.Answer("^Help Reader$", "Escape"))
        End Using
    End Sub

    <Fact>
    Public Sub TheLogTurnedOffStaysOffAtTheNextStart()
        Using root As New TestRoot(catalogue:=False)
            ' Setup runs setup.sh again on the existing root; the assertion shows that it does not
            ' create the deleted logging marker again.
            File.Delete(Path.Combine(root.Path, "log", "LOGGINGON.txt"))
            root.Setup()
            Assert.False(File.Exists(Path.Combine(root.Path, "log", "LOGGINGON.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub ClearAllDocumentsEmptiesTheDocumentsFolderAndEndsTheProgram()
        Dim root As New TestRoot(catalogue:=True)
        Using zalnonia As New ProgramProcess(root)
            zalnonia.Request("helpcmd|showmain")
            ' The fourth item down the File menu clears all documents, after which the program
            ' exits by itself.
            Assert.True(zalnonia.KeysInMainWindow("alt+f Down Down Down Down Return"))
            Assert.True(zalnonia.Run.WaitForExit(30000))
            Assert.Empty(Directory.GetFiles(Path.Combine(root.Path, "docs")))
        End Using
    End Sub
End Class
