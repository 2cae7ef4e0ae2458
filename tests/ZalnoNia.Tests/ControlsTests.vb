''' <summary>The framework's grids, dialogs and status strip as the panels use them.</summary>
<Collection("program")>
Public Class ControlsTests
    ''' <summary>
    ''' Given by xUnit's "program" collection, so every test in that collection drives one running
    ''' program; a test that hides columns or types search text puts it back before it ends.
    ''' </summary>
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    ''' <summary>
    ''' Passes Request the condition that the document panel exists and is visible, the state every
    ''' document test here starts from.
    ''' </summary>
    Private Sub ShowDocuments()
        Program.Request("showmain", "", "", Function() _mainForm.CtrlhelpSearch IsNot Nothing AndAlso _mainForm.CtrlhelpSearch.Visible)
    End Sub

    ''' <summary>
    ''' Reads the grid's colHelpName cells anew on each call, so a WaitFor lambda that calls it sees
    ''' rows a filter adds or removes.
    ''' </summary>
    Private Function DocumentRows() As List(Of String)
        Return Program.Column(Function() _mainForm.CtrlhelpSearch.grdSearchResults, "colHelpName")
    End Function

    ''' <summary>
    ''' With False the test expects grid output to be refused; True must follow so later tests in
    ''' the shared program see these five columns again.
    ''' </summary>
    Private Sub ShowVideoColumns(visible As Boolean)
        Program.OnUI(Sub()
                         For Each column As String In {"colVideoType", "colVideoProgramDesc", "colVideoProgramID", "colVideoSecurity", "colVideoDesc"}
                             _mainForm.CtrlVideoSearch.grdVideoSearchResults.Columns(column).Visible = visible
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub GridOutputWritesTheRowsAndTheVideoPanelRefusesWithNoColumns()
        ShowDocuments()
        Program.Click(Function() _mainForm.tsbGridOutput)
        Dim message As String = Program.CloseDialog("Grid Output")
        ' The path runs from the first "/" of the whole message to the end of its first line,
        ' which holds only while that first "/" is on the first line.
        Dim output As String = message.Split(CChar(vbLf))(0).Substring(message.IndexOf("/"))
        Assert.StartsWith(Path.Combine(Program.Root.Path, "qccuser"), output)
        ' The file has one line more than the grid has rows, e.g. 4 lines for 3 rows.
        Assert.Equal(1 + DocumentRows.Count, File.ReadAllLines(output).Length)

        Program.Request("video", "", "", Function() _mainForm.CtrlVideoSearch IsNot Nothing AndAlso _mainForm.CtrlVideoSearch.Visible)
        ShowVideoColumns(False)
        ' With those columns hidden, output asks "Output empty Grid?" instead of writing a file.
        Program.Click(Function() _mainForm.tsbGridOutput)
        Program.CloseDialog("Output empty Grid?")
        ShowVideoColumns(True)
    End Sub

    <Fact>
    Public Sub PrintScreenSavesThePictureOfTheWindow()
        ShowDocuments()
        Program.Click(Function() _mainForm.tsbPrintScreen)
        Dim message As String = Program.CloseDialog("Print Screen")
        ' the window's controls are in the picture, not only its background
        Using picture As New Bitmap(message.Split(CChar(vbLf))(0).Substring(message.IndexOf("/")))
            Dim colours As New HashSet(Of Integer)
            ' Samples the picture's diagonal, (0,0) to (n-1,n-1) for the shorter side n; a flat
            ' background gives very few colours, so more than three shows drawn controls.
            For i As Integer = 0 To Math.Min(picture.Width, picture.Height) - 1
                colours.Add(picture.GetPixel(i, i).ToArgb)
            Next
            Assert.True(colours.Count > 3, colours.Count.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        Program.Click(Function() _mainForm.AboutToolStripMenuItem)
        Program.CloseDialog("About ZalnoNia")
    End Sub

    <Fact>
    Public Sub ClearSelectionShowsAllDocumentsAgain()
        ShowDocuments()
        Dim all As Integer = DocumentRows.Count
        Program.OnUI(Sub() _mainForm.CtrlhelpSearch.txtHelpInfoFrom.Text = "manual")
        ' The filter text "manual" is expected to leave two documents; the row names become the
        ' failure message.
        Assert.True(TestRoot.WaitFor(Function() DocumentRows.Count = 2), String.Join(" ", DocumentRows))
        Program.Click(Function() _mainForm.tsbClearSelection)
        Assert.True(TestRoot.WaitFor(Function() DocumentRows.Count = all))
        Assert.Equal("", Program.OnUI(Function() _mainForm.CtrlhelpSearch.txtHelpInfoFrom.Text))
    End Sub

    <Fact>
    Public Sub FavouritesDroppedInAreWrittenOutAndMarkedGreen()
        ShowDocuments()
        ' The drop file starts with an empty line before the name^description line; the program is
        ' expected to take the file away and add the line to favoritesOut.txt.
        File.WriteAllText(Path.Combine(Program.Root.Path, "docs", "favoritesIn.txt"), vbLf & "userguide^User Guide for the whole suite" & vbLf)
        Assert.True(TestRoot.WaitFor(Function() Not File.Exists(Path.Combine(Program.Root.Path, "docs", "favoritesIn.txt"))))
        Dim out As String = Path.Combine(Program.Root.Path, "docs", "favoritesOut.txt")
        Assert.True(TestRoot.WaitFor(Function() File.Exists(out) AndAlso File.ReadAllLines(out).Contains("userguide^User Guide for the whole suite")))
        ' Requested again so the grid is drawn with the new favourite before its row colour is
        ' read.
        ShowDocuments()
        Assert.Equal(Color.LightGreen, Program.OnUI(Function() _mainForm.CtrlhelpSearch.grdSearchResults.Rows(DocumentRows.IndexOf("userguide")).DefaultCellStyle.BackColor))
    End Sub

    <Fact>
    Public Sub UsersecSearchHighlightsTheMatchesAndGoesToTheFirst()
        Program.Request("usersec", "", "", Function() _mainForm.CtrlUsersecSearch IsNot Nothing AndAlso _mainForm.CtrlUsersecSearch.Visible)
        Program.OnUI(Sub() _mainForm.CtrlUsersecSearch.txtUsersecSearch.Text = "print")
        Dim green As Func(Of List(Of String)) = Function() Program.OnUI(Function() _mainForm.CtrlUsersecSearch.dgvUserSec.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.DefaultCellStyle.BackColor = Color.LightGreen).Select(Function(r) Convert.ToString(r.Cells("colUsersecID").Value).Trim).ToList)
        ' Waits until the light green rows are exactly APPRINT, the one usersec matching "print".
        Assert.True(TestRoot.WaitFor(Function() green().SequenceEqual({"APPRINT"})), String.Join(" ", green()))
        Assert.Equal("APPRINT", Program.OnUI(Function() Convert.ToString(_mainForm.CtrlUsersecSearch.dgvUserSec.CurrentRow.Cells("colUsersecID").Value).Trim))
        Program.OnUI(Sub() _mainForm.CtrlUsersecSearch.txtUsersecSearch.Text = "")
    End Sub

    <Fact>
    Public Sub AClickBelowTheRowsAndEnterInAnEmptyGridRaiseNoError()
        ' The check below needs no exceptions.log at all, so an error logged earlier in the shared
        ' root also fails it.
        Dim errors As String = Path.Combine(Program.Root.Path, "log", "exceptions.log")
        Program.Request("usersec", "", "", Function() _mainForm.CtrlUsersecSearch IsNot Nothing AndAlso _mainForm.CtrlUsersecSearch.Visible)
        ' A point 20 pixels in and 30 above the grid's bottom edge, in screen coordinates for
        ' xdotool; it lies below the last row when the rows don't fill the grid.
        Dim below As Point = Program.OnUI(Function() _mainForm.CtrlUsersecSearch.dgvUserSec.PointToScreen(New Point(20, _mainForm.CtrlUsersecSearch.dgvUserSec.Height - 30)))
        ' X button 3 is the right button; the pause lets whatever it opens appear before Escape
        ' closes it.
        RunningProgram.Xdotool("mousemove " & below.X & " " & below.Y & " click 3")
        Threading.Thread.Sleep(2000)
        RunningProgram.Xdotool("key Escape")
        Assert.False(File.Exists(errors), If(File.Exists(errors), File.ReadAllText(errors), ""))

        Program.Request("video", "", "", Function() _mainForm.CtrlVideoSearch IsNot Nothing AndAlso _mainForm.CtrlVideoSearch.Visible)
        Dim grid As Func(Of DataGridView) = Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults
        Program.OnUI(Sub() _mainForm.CtrlVideoSearch.txtVideoSearch.Text = "no such video")
        ' A search with no match leaves zero rows, the case Enter is then tried on.
        Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() grid().Rows.Count = 0)))
        ' Enter released in the grid, as the keyboard raises it
        Program.OnUI(Sub() GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid(), {New KeyEventArgs(Keys.Enter)}))
        Program.OnUI(Sub() _mainForm.CtrlVideoSearch.txtVideoSearch.Text = "")
    End Sub

    <Fact>
    Public Sub TheStatusStripShowsTheServersProgress()
        ' Single throws unless the form has exactly one status strip holding exactly one progress
        ' bar.
        Dim bar As Func(Of ToolStripProgressBar) = Function() _mainForm.Controls.OfType(Of StatusStrip).Single.Items.OfType(Of ToolStripProgressBar).Single
        ' the framework reports through the status callback that main registered
        Program.OnUI(Sub()
                         EntryPoint._SSCB.NotifyStartProgress(Nothing)
                         EntryPoint._SSCB.NotifyProgress(Nothing, 40, "Getting usersecs")
                     End Sub)
        ' 40 is the value NotifyProgress was just given.
        Assert.True(Program.OnUI(Function() bar().Available And bar().Value = 40))
        Program.OnUI(Sub() EntryPoint._SSCB.NotifyCloseProgress(Nothing))
        ' Closing progress makes the bar no longer Available.
        Assert.False(Program.OnUI(Function() bar().Available))
    End Sub
End Class
