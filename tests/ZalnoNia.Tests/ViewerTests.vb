''' <summary>The viewers, players and programs that the jobs start.</summary>
<Collection("program")>
Public Class ViewerTests
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    Private Function HostLog() As String()
        Dim fileName As String = Path.Combine(Program.Root.Path, "log", "hostapps.log")
        ' A missing log reads as no lines, so the waits below keep polling until some host program
        ' is started.
        Return If(File.Exists(fileName), File.ReadAllLines(fileName), New String() {})
    End Function

    Private Sub AssertStarted(ByVal started As Func(Of String, Boolean))
        ' The logged lines are the failure message, so it shows which programs were started
        ' instead.
        Assert.True(TestRoot.WaitFor(Function() HostLog.Any(started)), String.Join(vbLf, HostLog))
    End Sub

    Private Function PlayerText() As String
        Return Program.OnUI(Function() String.Join(vbLf, _VideoMPlayer.Controls.Cast(Of Control).Select(Function(c) c.Text)))
    End Function

    ''' <summary>Chooses an entry of the time-index dialog with the keyboard, as a user does.</summary>
    Private Sub ChooseTimeIndex(ByVal downs As Integer)
        ' Down is pressed that many times from the first entry before Return, so 0 picks the first
        ' entry.
        Assert.True(ProgramProcess.Answer("^Select Time Index$", String.Join(" ", Enumerable.Repeat("Down", downs).Concat({"Return"}))))
    End Sub

    Private Sub PlayVideo(ByVal id As String)
        Program.Request("video", "", "", Function() _mainForm.CtrlVideoSearch IsNot Nothing AndAlso _mainForm.CtrlVideoSearch.Visible)
        ' The row is found by its video ID; IndexOf gives -1 if that ID is not in the grid.
        Dim row As Integer = Program.Column(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults, "colVideoID").IndexOf(id)
        ' ProcessGridClick is posted with BeginInvoke because it opens the modal time-index
        ' dialog, which the test answers with keys.
        Program.OnUI(Sub() _mainForm.BeginInvoke(New Action(Sub() _mainForm.CtrlVideoSearch.ProcessGridClick(row))))
    End Sub

    <Fact>
    Public Sub AVideoPlaysFromTheChosenTimeIndexAndThePlayerCanJumpToAnother()
        PlayVideo("intro")
        ChooseTimeIndex(1)
        ' One Down picks the second time index, which the player's labels show as 0:00:30 to
        ' 0:01:00.
        Assert.True(TestRoot.WaitFor(Function() PlayerText.Contains("intro.mp4" & vbCrLf & "From: 0:00:30" & vbCrLf & "To: 0:01:00")), PlayerText)
        ' The player's only button opens the time-index dialog again; Single throws if the player
        ' has more buttons or none.
        Program.OnUI(Sub() _mainForm.BeginInvoke(New Action(Sub() _VideoMPlayer.Controls.OfType(Of Button).Single.PerformClick())))
        ChooseTimeIndex(2)
        Assert.True(TestRoot.WaitFor(Function() PlayerText.Contains("From: 0:01:00" & vbCrLf & "To: 0:02:00")), PlayerText)
    End Sub

    <Fact>
    Public Sub AVimeoVideoShowsInTheWebViewer()
        PlayVideo("tipfav")
        ChooseTimeIndex(0)
        Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() _VideoViewer.Visible AndAlso _VideoViewer.Controls(0).Text.StartsWith("Playing: https://player.vimeo.com/video/123456"))))
    End Sub

    <Fact>
    Public Sub APlayVideoRequestFilePlaysTheVideo()
        Dim request As String = Path.Combine(Program.Root.Path, "video", "zalnoniaplayvideo.txt")
        ' The request file is read by the program, which is expected to remove it and then start
        ' playing the named video.
        File.WriteAllText(request, "cmd:play videoname:https://videos.example/welcome.mp4" & vbLf)
        Assert.True(TestRoot.WaitFor(Function() Not File.Exists(request) AndAlso PlayerText.Contains("Playing: https://videos.example/welcome.mp4")), PlayerText)
    End Sub

    <Fact>
    Public Sub TreeNodesOpenTheirPagesInTheDefaultBrowser()
        Program.Request("showmain", "", "", Function() True)
        Program.ClickTreeNode("Support Web Site")
        ' CloseDialog checks the dialog's text and also closes it, so the node's page can go on to
        ' the browser.
        Assert.Contains("'helpweb1'", Program.CloseDialog("Open Support Web Site"))
        AssertStarted(Function(l) l = "browser.exe https://www.vendor.example/support")
        Program.ClickTreeNode("Vendor Home Page")
        AssertStarted(Function(l) l = "browser.exe https://www.vendor.example")
        Program.ClickTreeNode("Latest Development Changes")
        Program.CloseDialog("Open Latest Development Changes")
        AssertStarted(Function(l) l = "browser.exe https://www.vendor.example/devchanges")
        Program.ClickTreeNode("Report a Document Error")
        ' Only pieces of the link are matched, so the fields between them can vary.
        AssertStarted(Function(l) l.StartsWith("browser.exe https://www.vendor.example/qccfeedback/submit.cgi?CMDTYPE%DOCERR|CID%ab|Username%jdoe|") AndAlso
                          l.Contains("|Dist%0042|Site%001|Year%2027|") AndAlso l.Contains("|AppVersion%TELTSRV%207.4.2%20"))
    End Sub

    <Fact>
    Public Sub WhenTheViewerCannotStartTheAdobeReaderIsChosenAndTheClassicReaderShowsTheDocument()
        Dim viewer As String = Path.Combine(Program.Root.Path, "exe", "TELTANORControlCenter", "qssnetpdfviewer.exe")
        ' Moving the viewer away makes it fail to start; Finally moves it back and restores the
        ' menu state for later tests.
        File.Move(viewer, viewer & ".away")
        Try
            Program.Request("open", "userguide", "", Function() True)
            Program.CloseDialog("Error opening PDF Viewer")
            ' And, unlike AndAlso, evaluates all three parts; the wait holds until the classic
            ' reader is checked and the newer viewer is both unchecked and disabled.
            Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() _mainForm.tsmOLDAdobeReader.Checked And Not _mainForm.tsmNewPDFViewer.Checked And Not _mainForm.tsmNewPDFViewer.Enabled)))
            ' with the Adobe reader chosen, and found, the classic reader shows the document
            __Adobe_Found = True
            Program.Request("open", "userguide", "", Function() _PDFReaderAll.Visible)
            Assert.Equal("userguide.pdf", Program.OnUI(Function() _PDFReaderAll.TabControl1.SelectedTab.Text))
            ' and a key search row opens in it at the row's named destination
            Program.ClickTreeNode("Key Search")
            Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() _mainForm.CtrlKeySearch IsNot Nothing AndAlso _mainForm.CtrlKeySearch.Visible) AndAlso
                                             Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKeyNamedDestination").Contains("M0103.rx.checkrun")))
            Dim row As Integer = Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKeyNamedDestination").IndexOf("M0103.rx.checkrun")
            Program.OnUI(Sub() _mainForm.BeginInvoke(New Action(Sub() _mainForm.CtrlKeySearch.ProcessGridClick(row))))
            ' The match ends with CrLf, so a longer destination name that starts the same way does
            ' not pass.
            Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() _PDFReaderAll.TabControl1.SelectedTab.Controls(0).Text.Contains("Named destination: M0103.rx.checkrun" & vbCrLf))))
        Finally
            File.Move(viewer & ".away", viewer)
            __Adobe_Found = False
            Program.OnUI(Sub()
                             _mainForm.tsmNewPDFViewer.Checked = True
                             _mainForm.tsmNewPDFViewer.Enabled = True
                             _mainForm.tsmOLDAdobeReader.Checked = False
                             _PDFReaderAll.Hide()
                         End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub ShowDocumentsFolderOpensItInTheExplorer()
        Program.Click(Function() _mainForm.tsmShowDocumentsFolder)
        ' The expected argument is the docs folder under the data root, with a trailing slash.
        AssertStarted(Function(l) l = "explorer.exe " & Program.Root.Path & "/docs/")
    End Sub

    <Fact>
    Public Sub TheToolbarOpenButtonOpensTheSelectedDocument()
        Program.Request("showmain", "", "", Function() _mainForm.CtrlhelpSearch IsNot Nothing AndAlso _mainForm.CtrlhelpSearch.Visible)
        Dim selected As String = Program.OnUI(Function() _mainForm.CtrlhelpSearch.grdSearchResults.CurrentRow.Cells("colHelpName").Value.ToString.Trim)
        ' Taking the log length first means that only lines written after the click count.
        Dim before As Integer = HostLog.Length
        Program.Click(Function() _mainForm.tsbOpenDocument)
        ' Array.IndexOf finds the first equal line, so a line that repeats an older one does not
        ' count as new.
        AssertStarted(Function(l) Array.IndexOf(HostLog, l) >= before AndAlso l.Contains(";filefrom=" & selected & ".pdf;"))
    End Sub

    <Fact>
    Public Sub OpenUsersecInTheMTUSManualOpensItAtTheUsersecsTag()
        Program.Request("usersec", "", "", Function() _mainForm.CtrlUsersecSearch IsNot Nothing AndAlso _mainForm.CtrlUsersecSearch.Visible)
        Dim row As Integer = Program.Column(Function() _mainForm.CtrlUsersecSearch.dgvUserSec, "colUsersecID").IndexOf("APPRINT")
        ' Setting CurrentCell makes the APPRINT row the one that the menu item acts on.
        Program.OnUI(Sub() _mainForm.CtrlUsersecSearch.dgvUserSec.CurrentCell = _mainForm.CtrlUsersecSearch.dgvUserSec.Rows(row).Cells(0))
        Dim before As Integer = HostLog.Length
        Program.Click(Function() _mainForm.tsmFAHELPOpenUsersec)
        ' The manual must open at a tag built from the row's ID, which is checked as the end of
        ' the logged arguments.
        AssertStarted(Function(l) Array.IndexOf(HostLog, l) >= before AndAlso l.EndsWith(";filefrom=mtus.pdf;filefromtype=M0002.us.apprint"))
    End Sub
End Class
