''' <summary>Starts of the program in a process of its own.</summary>
Public Class StartTests
    <Fact>
    Public Sub ABrokenCatalogueLineClearsTheDocumentsAndEndsTheProgram()
        Dim root As New TestRoot(catalogue:=True)
        File.AppendAllText(Path.Combine(root.Path, "docs", "helpqss.txt"), "zzzz:broken                     not a kind of line" & vbLf)
        Using zalnonia As New ProgramProcess(root)
            Assert.True(ProgramProcess.Answer("Error:Help - Loading Config files", "Return"))
            Assert.True(zalnonia.Run.WaitForExit(30000))
            Assert.Empty(Directory.GetFiles(Path.Combine(root.Path, "docs")))
        End Using
    End Sub

    <Fact>
    Public Sub AnActiveSurveyAtStartShowsTheAnnouncementAndAsks()
        Dim root As New TestRoot(catalogue:=True)
        File.Delete(Path.Combine(root.Path, "updates", "zalnoniasurv01"))
        Using zalnonia As New ProgramProcess(root)
            ' No, then No to viewing it later: it is marked as viewed
            Assert.True(ProgramProcess.Answer("^Show Announcement$", "Tab Return"))
            Threading.Thread.Sleep(1000)
            Assert.True(ProgramProcess.Answer("^Show Announcement$", "Tab Return"))
            Assert.True(TestRoot.WaitFor(Function() File.Exists(Path.Combine(root.Path, "updates", "zalnoniasurv01"))))
            Assert.False(File.Exists(Path.Combine(root.Path, "log", "exceptions.log")))
        End Using
    End Sub

    <Fact>
    Public Sub ClearAllDocumentsEmptiesTheDocumentsFolderAndEndsTheProgram()
        Dim root As New TestRoot(catalogue:=True)
        Using zalnonia As New ProgramProcess(root)
            zalnonia.Request("helpcmd|showmain")
            Assert.True(zalnonia.KeysInMainWindow("alt+f Down Down Down Down Return"))
            Assert.True(zalnonia.Run.WaitForExit(30000))
            Assert.Empty(Directory.GetFiles(Path.Combine(root.Path, "docs")))
        End Using
    End Sub
End Class
