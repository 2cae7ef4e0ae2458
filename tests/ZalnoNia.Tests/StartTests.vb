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
End Class
