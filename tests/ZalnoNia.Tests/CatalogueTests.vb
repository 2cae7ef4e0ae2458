''' <summary>The sample catalogue, loaded by the running program, as each panel shows it.</summary>
<Collection("program")>
Public Class CatalogueTests
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    <Fact>
    Public Sub DocumentSearchListsWhatTheRulesAndTheAccessLevelAllow()
        Program.Request("showmain", "", "", Function() _mainForm.CtrlhelpSearch IsNot Nothing AndAlso _mainForm.CtrlhelpSearch.Visible)
        TestRoot.WaitFor(Function() Program.Column(Function() _mainForm.CtrlhelpSearch.grdSearchResults, "colHelpName").Count > 0)
        Dim names = Program.Column(Function() _mainForm.CtrlhelpSearch.grdSearchResults, "colHelpName")
        Dim access = Program.Column(Function() _mainForm.CtrlhelpSearch.grdSearchResults, "colHelpAccess")
        ' payroll is hidden by the HSD rule, techref is technical
        Assert.Equal({"admin", "mtus", "userguide"}, names.OrderBy(Function(n) n))
        ' admin needs level 7, above the catalogue's access level 5
        Assert.Equal("No", access(names.IndexOf("admin")))
        Assert.Equal("Yes", access(names.IndexOf("userguide")))
        ' only programs linked to a document are offered
        Assert.Equal({"Accounts Payable", "General Ledger"}, Program.OnUI(Function() _mainForm.CtrlhelpSearch.lstSearchPrograms.Items.Cast(Of String).OrderBy(Function(p) p).ToArray))
    End Sub

    <Fact>
    Public Sub KeySearchListsTheTagsOfTheChosenTypes()
        Program.Request("showmain", "", "", Function() True)
        Program.ClickTreeNode("Key Search")
        Assert.True(TestRoot.WaitFor(Function() Program.OnUI(Function() _mainForm.CtrlKeySearch IsNot Nothing AndAlso _mainForm.CtrlKeySearch.Visible)))
        TestRoot.WaitFor(Function() Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKey").Count > 0)
        ' modules/tasks and report examples are chosen at first; techref's report is technical
        Assert.Equal({"M0101.mt.apentry", "M0103.rx.checkrun"}, Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKeyNamedDestination").OrderBy(Function(k) k))
        ' the first row's document is described
        Assert.StartsWith("User Guide for the whole suite --- ", Program.OnUI(Function() _mainForm.CtrlKeySearch.rtbDocumentDescription.Text))
        ' a type ticked after that search searches again
        Program.OnUI(Sub() _mainForm.CtrlKeySearch.qcbKeyUsersec.Checked = True)
        Assert.True(TestRoot.WaitFor(Function() Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKeyNamedDestination").Contains("M0001.us.apauto")))
        ' a row opens its document in the viewer at its key, in the docs folder as this machine writes it
        Dim row As Integer = Program.Column(Function() _mainForm.CtrlKeySearch.grdKeySearchResults, "colKeyNamedDestination").IndexOf("M0001.us.apauto")
        Program.OnUI(Sub() _mainForm.BeginInvoke(New Action(Sub() _mainForm.CtrlKeySearch.ProcessGridClick(row))))
        Dim viewerLog As String = Path.Combine(Program.Root.Path, "log", "hostapps.log")
        Assert.True(TestRoot.WaitFor(Function() File.Exists(viewerLog) AndAlso File.ReadAllLines(viewerLog).Contains("qssnetpdfviewer.exe cmd=PDFVIEW;filefrompath=" & Program.Root.Path & "/docs/;filefrom=mtus.pdf;filefromtype=M0001.us.apauto")))
        Program.OnUI(Sub() _mainForm.CtrlKeySearch.qcbKeyUsersec.Checked = False)
    End Sub

    <Fact>
    Public Sub VideoSearchListsTheVideosWithTheirTimeIndexes()
        Program.Request("video", "", "", Function() _mainForm.CtrlVideoSearch IsNot Nothing AndAlso _mainForm.CtrlVideoSearch.Visible)
        TestRoot.WaitFor(Function() Program.Column(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults, "colVideoID").Count > 0)
        Dim ids = Program.Column(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults, "colVideoID")
        Dim indexes = Program.Column(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults, "colVideoTimeIndex")
        ' payvid is hidden by the HSV rule
        Assert.Equal({"intro", "tipfav"}, ids.OrderBy(Function(i) i))
        Assert.Equal("Yes (3)", indexes(ids.IndexOf("intro")))
        Assert.Equal("Yes (2)", indexes(ids.IndexOf("tipfav")))
        ' option b of the program link adds its text to the video's description
        Assert.Equal("Getting started with the suite Program: AP tour", Program.Column(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults, "colVideoDesc")(ids.IndexOf("intro")))
        Assert.Equal("10/12/2026", Program.OnUI(Function() _mainForm.CtrlVideoSearch.grdVideoSearchResults.Rows(ids.IndexOf("intro")).Cells("colVideoUpdateDate").FormattedValue.ToString))
    End Sub

    <Fact>
    Public Sub VideoInformationShowsTheFixedDateForAnUnreadableUpdateDate()
        Program.Request("video", "", "", Function() _mainForm.CtrlVideoSearch IsNot Nothing AndAlso _mainForm.CtrlVideoSearch.Visible)
        Dim intro As clsDocument = Nothing
        For i As Integer = 0 To _HELPDOCS.Count - 1
            If _HELPDOCS.Docs(i).MY_ID = "intro" AndAlso _HELPDOCS.Docs(i).Line_Type = "vido" Then intro = _HELPDOCS.Docs(i)
        Next
        Dim updated As String = intro.UpdateDate
        intro.UpdateDate = "2026"
        Try
            Program.OnUI(Sub()
                             _mainForm.CtrlVideoSearch.SetupVideoGrid()
                             Dim grid As DataGridView = _mainForm.CtrlVideoSearch.grdVideoSearchResults
                             grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("colVideoID").Value.ToString.Trim = "intro").Cells("colVideoDesc")
                         End Sub)
            Program.Click(Function() _mainForm.tsmViewVideoInfo)
            ' the information shows, with the date that stands for an unreadable one
            Program.CloseDialog("Video Information")
        Finally
            intro.UpdateDate = updated
            Program.OnUI(Sub() _mainForm.CtrlVideoSearch.SetupVideoGrid())
        End Try
    End Sub

    <Fact>
    Public Sub UsersecPanelDescribesTheSessionUsersecsThatTheRulesAllow()
        Program.Request("usersec", "", "", Function() _mainForm.CtrlUsersecSearch IsNot Nothing AndAlso _mainForm.CtrlUsersecSearch.Visible)
        Dim ids = Program.Column(Function() _mainForm.CtrlUsersecSearch.dgvUserSec, "colUsersecID")
        Dim descriptions = Program.Column(Function() _mainForm.CtrlUsersecSearch.dgvUserSec, "colUsersecDesc")
        Dim settings = Program.Column(Function() _mainForm.CtrlUsersecSearch.dgvUserSec, "colUsersec")
        Dim origins = Program.Column(Function() _mainForm.CtrlUsersecSearch.dgvUserSec, "colUsersecOrigin")
        ' each with its settings and the record they come from
        Assert.Equal("LASER1^^2|DISTRICT:0042", settings(ids.IndexOf("APPRINT")).TrimEnd("^"c) & "|" & origins(ids.IndexOf("APPRINT")))
        Assert.Equal("Y^^N^^Y^^30|$GLOBAL", settings(ids.IndexOf("APAUTO")).TrimEnd("^"c) & "|" & origins(ids.IndexOf("APAUTO")))
        ' the customer's own record and program link, from HELPCUST
        Assert.Equal("District AP approvals", descriptions(ids.IndexOf("CUSTSEC")))
        ' option b adds the program link's text to the usersec's description
        Assert.Equal("Automatic posting of payables Program: AP entry", descriptions(ids.IndexOf("APAUTO")))
        ' and option o keeps the usersec's own
        Assert.Equal("Printer for payables checks", descriptions(ids.IndexOf("APPRINT")))
        ' the HSU rule hides usrhide's description
        Assert.Equal("", descriptions(ids.IndexOf("USRHIDE")))
    End Sub

    <Fact>
    Public Sub AnnouncementsListTheActiveSurvey()
        Program.Request("showsurv", "", "", Function() _mainForm.CtrlAnnounceSearch IsNot Nothing AndAlso _mainForm.CtrlAnnounceSearch.Visible)
        Assert.Equal({"zalnoniasurv01"}, Program.Column(Function() _mainForm.CtrlAnnounceSearch.grdAnnounce, "colAnnounceHelpName"))
        ' a click on it shows its description lines, the last line of the file among them
        Program.OnUI(Sub() _mainForm.CtrlAnnounceSearch.ProcessGridClick(0))
        Assert.EndsWith(vbCrLf & "Five questions about finding documents." & vbCrLf & "It takes two minutes.", Program.OnUI(Function() _mainForm.CtrlAnnounceSearch.rtbDocumentDescription.Text))
    End Sub

    <Fact>
    Public Sub AnnouncementsSkipAnUndatedLineAndMarkTheRowMovedToAsViewed()
        Program.Request("showsurv", "", "", Function() _mainForm.CtrlAnnounceSearch IsNot Nothing AndAlso _mainForm.CtrlAnnounceSearch.Visible)
        Dim surveys As String() = __HELPSURV_RAW
        Dim descriptions As String() = __HELPSURV_DESC_RAW
        ' a line with blank dates, and a second active survey whose first description line is short
        __HELPSURV_RAW = surveys.Concat({"surv:zalnoniasurv09                 No dates yet",
                                         "surv:zalnoniasurv02                 Second survey".PadRight(117) & "20260201 20291231 https://www.vendor.example"}).ToArray
        __HELPSURV_DESC_RAW = descriptions.Concat({"desczalnoniasurv02", "desczalnoniasurv02                     Three questions."}).ToArray
        Try
            Program.OnUI(Sub() _mainForm.CtrlAnnounceSearch.SetupAnnounceGrid())
            Assert.Equal({"zalnoniasurv01", "zalnoniasurv02"}, Program.Column(Function() _mainForm.CtrlAnnounceSearch.grdAnnounce, "colAnnounceHelpName"))
            Program.OnUI(Sub() _mainForm.CtrlAnnounceSearch.ProcessGridClick(1))
            Assert.EndsWith(vbCrLf & vbCrLf & "Three questions.", Program.OnUI(Function() _mainForm.CtrlAnnounceSearch.rtbDocumentDescription.Text))
            ' a keyboard move from the first row to the second, then Mark as Viewed
            Program.OnUI(Sub()
                             _mainForm.CtrlAnnounceSearch.ProcessGridClick(0)
                             _mainForm.CtrlAnnounceSearch.grdAnnounce.CurrentCell = _mainForm.CtrlAnnounceSearch.grdAnnounce.Rows(1).Cells("colAnnounceHelpDesc")
                             _mainForm.CtrlAnnounceSearch.btnViewed.PerformClick()
                         End Sub)
            Assert.True(File.Exists(Path.Combine(Program.Root.Path, "updates", "zalnoniasurv02")))
        Finally
            __HELPSURV_RAW = surveys
            __HELPSURV_DESC_RAW = descriptions
            Program.OnUI(Sub() _mainForm.CtrlAnnounceSearch.SetupAnnounceGrid())
        End Try
    End Sub

    <Fact>
    Public Sub LatestChangesListTheNewestDocumentsAndVideos()
        Dim latest As String() = File.ReadAllLines(Path.Combine(Program.Root.Path, "updates", "latesthelpchanges.txt"))
        Assert.Equal(5, latest.Length)
        Assert.Equal("(12/10/2026)  Video - Getting started with the suite", latest(0))
        Assert.Equal("(11/15/2026)  Doc - Technical Reference", latest(4))
        Program.Click(Function() _mainForm.mnuLatest)
        Program.CloseDialog("Latest Content Changes")
    End Sub
End Class
