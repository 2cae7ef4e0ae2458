''' <summary>The catalogue and the documents, fetched from the documentation server stand-in.</summary>
<Collection("program")>
Public Class DocumentDownloadTests
    ''' <summary>
    ''' Shared with the other "program" tests; the viewer log and the server's request list keep
    ''' earlier lines, so the counts below are taken as differences.
    ''' </summary>
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    ''' <summary>How often the viewer was started on the MTUS manual.</summary>
    Private Function MtusOpenings() As Integer
        Dim viewerLog As String = Path.Combine(Program.Root.Path, "log", "hostapps.log")
        ' Zero when no host app has written the log yet; otherwise one per viewer start on
        ' mtus.pdf.
        Return If(File.Exists(viewerLog), File.ReadAllLines(viewerLog).Count(Function(l) l.Contains("filefrom=mtus.pdf")), 0)
    End Function

    <Fact>
    Public Sub AnOpenedDocumentIsDownloadedOnceAndAgainWhenItChanged()
        ' The manual is served as mtus_manual.pdf but kept locally as mtus.pdf; deleting it makes
        ' the first open download.
        Dim local As String = Path.Combine(Program.Root.Path, "docs", "mtus.pdf")
        Dim served As String = File.ReadAllText(Path.Combine(TestRoot.Content, "mtus_manual.pdf"))
        File.Delete(local)
        ' Baselines, since both counts may already include earlier tests' opens.
        Dim fetched As Integer = DocServer.Count("mtus_manual.pdf.qzip")
        Dim before As Integer = MtusOpenings()

        TELTANORClass.HelpAddRequest("open", "mtus", "", "")
        ' The first open downloads once and leaves exactly the served content on disk, though the
        ' stub sent it GZip-compressed.
        Assert.True(TestRoot.WaitFor(Function() MtusOpenings() = before + 1))
        Assert.Equal(served, File.ReadAllText(local))
        Assert.Equal(fetched + 1, DocServer.Count("mtus_manual.pdf.qzip"))

        TELTANORClass.HelpAddRequest("open", "mtus", "", "")
        Assert.True(TestRoot.WaitFor(Function() MtusOpenings() = before + 2))
        ' A second open with the local copy unchanged is not downloaded again.
        Assert.Equal(fetched + 1, DocServer.Count("mtus_manual.pdf.qzip"))

        ' Changed content no longer matches the file's line in the checksum list, so the third
        ' open downloads again and restores the served content.
        File.WriteAllText(local, "changed")
        TELTANORClass.HelpAddRequest("open", "mtus", "", "")
        Assert.True(TestRoot.WaitFor(Function() MtusOpenings() = before + 3))
        Assert.Equal(fetched + 2, DocServer.Count("mtus_manual.pdf.qzip"))
        Assert.Equal(served, File.ReadAllText(local))
    End Sub

    <Fact>
    Public Sub AFailedOpenLeavesTheDocumentSearchReadyForTheNextOpen()
        Dim checksums As String = Path.Combine(Program.Root.Path, "docs", "checksums.txt")
        ' A valid local copy is placed first, so the failure comes only from the missing checksum
        ' list.
        File.Copy(Path.Combine(TestRoot.Content, "mtus_manual.pdf"), Path.Combine(Program.Root.Path, "docs", "mtus.pdf"), True)
        Program.Request("showmain", "", "", Function() _mainForm.CtrlhelpSearch IsNot Nothing AndAlso _mainForm.CtrlhelpSearch.Visible)
        Dim row As Integer = Program.Column(Function() _mainForm.CtrlhelpSearch.grdSearchResults, "colHelpName").IndexOf("mtus")
        ' without the checksum list the local copy cannot be checked, and the open fails
        File.Move(checksums, checksums & ".away")
        ' Finally puts the list back even when the click throws, since later tests need it.
        Try
            Program.OnUI(Sub() _mainForm.CtrlhelpSearch.ProcessGridClick(row))
        Finally
            File.Move(checksums & ".away", checksums)
        End Try
        ' The failed open must not leave the main form disabled; the open below shows the panel
        ' still works.
        Assert.True(Program.OnUI(Function() _mainForm.Enabled))
        Dim before As Integer = MtusOpenings()
        Program.OnUI(Sub() _mainForm.CtrlhelpSearch.ProcessGridClick(row))
        Assert.True(TestRoot.WaitFor(Function() MtusOpenings() = before + 1))
    End Sub

    <Fact>
    Public Sub AKeyOpensTheDocumentAtTheNamedDestinationOfItsTag()
        Dim viewerLog As String = Path.Combine(Program.Root.Path, "log", "hostapps.log")
        ' The key apentry is expected to reach the viewer as the tag's named destination
        ' M0101.mt.apentry.
        TELTANORClass.HelpAddRequest("open", "userguide", "apentry", "")
        Assert.True(TestRoot.WaitFor(Function() File.Exists(viewerLog) AndAlso File.ReadAllLines(viewerLog).Any(Function(l) l.Contains("filefrom=userguide.pdf;"))))
        ' Last, because earlier tests may have opened userguide.pdf too.
        Assert.EndsWith("filefrom=userguide.pdf;filefromtype=M0101.mt.apentry", File.ReadAllLines(viewerLog).Last(Function(l) l.Contains("filefrom=userguide.pdf;")))
    End Sub
End Class

''' <summary>Starts against the documentation server, up or down, in a process of their own.</summary>
Public Class CatalogueDownloadTests
    ''' <summary>
    ''' This class has no collection, so each test starts its own program process in a new root.
    ''' </summary>
    <Fact>
    Public Sub TheStartDownloadsTheFiveCatalogueFilesAndLoadsThem()
        DocServer.EnsureRunning()
        ' With no catalogue files in the root, all five must come from the stub server.
        Using zalnonia As New ProgramProcess(New TestRoot(catalogue:=False))
            Assert.True(TestRoot.WaitFor(Function() zalnonia.Root.Log.Contains("EntryPoint - show mainform")), zalnonia.Root.Log)
            For Each name As String In {"checksums.txt", "helpptag.txt", "helpqss.txt", "helpmd.txt", "helpdate.txt"}
                Assert.True(File.Exists(Path.Combine(zalnonia.Root.Path, "docs", name)), name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WithTheServerDownOnlyDownloadedDocumentsAreListed()
        ' Nothing is started on 8445, so the documentation server is down; the catalogue files
        ' come with the root.
        Dim root As New TestRoot(catalogue:=True, documentServerPort:=8445)
        For Each file As String In Directory.GetFiles(Path.Combine(root.Path, "docs"))
            ' Backdates every file in docs by two days; the program is then expected to ask "Only
            ' Location Documents available".
            IO.File.SetLastWriteTime(file, Now.AddDays(-2))
        Next
        ' userguide.pdf is the only document on disk, so the output below has just one line after
        ' its first.
        IO.File.Copy(Path.Combine(TestRoot.Content, "user_guide_v2.pdf"), Path.Combine(root.Path, "docs", "userguide.pdf"))
        Using zalnonia As New ProgramProcess(root)
            Assert.True(ProgramProcess.Answer("Only Location Documents available", "Return"))
            zalnonia.Request("helpcmd|showmain")
            ' shift+F11 is expected to bring up Grid Output, whose message is answered with
            ' Return.
            Assert.True(zalnonia.KeysInMainWindow("shift+F11"))
            Assert.True(ProgramProcess.Answer("^Grid Output$", "Return"))
            Dim output As String = Directory.GetFiles(Path.Combine(root.Path, "qccuser"), "*.csv", SearchOption.AllDirectories).Single
            Assert.Equal(2, File.ReadAllLines(output).Length)
            Assert.Contains("User Guide", File.ReadAllLines(output)(1))
        End Using
    End Sub

    <Fact>
    Public Sub WithTheServerDownAndNothingOnDiskARequestSaysHelpIsDisabled()
        Using zalnonia As New ProgramProcess(New TestRoot(catalogue:=False, documentServerPort:=8445))
            Assert.True(TestRoot.WaitFor(Function() zalnonia.Root.Log.Contains("help NOT good to go")))
            ' a usersec request goes on without the catalogue, and shows the window with no error
            zalnonia.Request("helpcmd|usersec")
            Assert.True(TestRoot.WaitFor(Function() zalnonia.Root.Log.Contains("ShowMainWindow visible done")), zalnonia.Root.Log)
            zalnonia.Request("helpcmd|showmain")
            Assert.True(ProgramProcess.Answer("Help System Disabled", "Return"))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadAllDocumentsFetchesEveryDocument()
        DocServer.EnsureRunning()
        Dim root As New TestRoot(catalogue:=True)
        File.WriteAllText(Path.Combine(root.Path, "xds", "session.txt"), "UserName|jdoe" & vbLf & "CID|qs" & vbLf)
        Using zalnonia As New ProgramProcess(root)
            ' with the usersec panel shown first, Download All has nothing to do and no error
            zalnonia.Request("helpcmd|usersec")
            ' The same keys, alt+o and the fourth item, are first tried from the usersec window,
            ' where Download All has nothing to do.
            Assert.True(ProgramProcess.Answer("^Usersec Help .*TELTANOR/OASIS", "alt+o Down Down Down Return", 2000), "usersec menu")
            zalnonia.Request("helpcmd|showmain")
            Assert.True(zalnonia.KeysInMainWindow("alt+o Down Down Down Return"), "menu")
            Assert.True(ProgramProcess.Answer("^Download Documents$", "Return"), "question")
            ' Five pdfs in docs mean the documents were fetched; the file list becomes the failure
            ' message.
            Assert.True(TestRoot.WaitFor(Function() Directory.GetFiles(Path.Combine(root.Path, "docs"), "*.pdf").Length = 5), String.Join(" ", Directory.GetFiles(Path.Combine(root.Path, "docs"))))
            ' A second Download Documents message follows the downloads and is closed too.
            Assert.True(ProgramProcess.Answer("^Download Documents$", "Return"))
            Assert.False(File.Exists(Path.Combine(root.Path, "log", "exceptions.log")))
        End Using
    End Sub

    <Fact>
    Public Sub CreateKeyFileWritesTheKeysOfTheSelectedDocument()
        Dim root As New TestRoot(catalogue:=True)
        File.WriteAllText(Path.Combine(root.Path, "xds", "session.txt"), "UserName|jdoe" & vbLf & "CID|qs" & vbLf)
        File.Copy(Path.Combine(TestRoot.Content, "mtus_manual.pdf"), Path.Combine(root.Path, "docs", "mtus.pdf"))
        Using zalnonia As New ProgramProcess(root)
            zalnonia.Request("helpcmd|showmain")
            ' the newest document, the MTUS manual, is the selected row
            Assert.True(zalnonia.KeysInMainWindow("alt+o Down Down Return"), "menu")
            Assert.True(ProgramProcess.Answer("^ZalnoNia$", "Return"), "done")
            ' Each line is the document name padded to 30 characters, then one tag, in the tags'
            ' order.
            Assert.Equal({"mtus".PadRight(30) & "M0001.us.apauto", "mtus".PadRight(30) & "M0002.us.apprint"}, File.ReadAllLines(Path.Combine(root.Path, "docs", "mtus.keys")))
        End Using
    End Sub
End Class
