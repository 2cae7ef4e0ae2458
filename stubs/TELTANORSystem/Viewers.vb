' Stand-ins for the vendor framework's viewers and players, which can't be had: the classic
' help reader, the web video viewer and the media player only show what they were asked to
' show. frmSelectVideo, the time-index dialog, is whole.

''' <summary>A window that closing only hides, so it keeps what it shows (the reader its tabs, for Return to Reader Window).</summary>
Public Class HidingForm
    Inherits Form

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        e.Cancel = True
        Hide()
        MyBase.OnFormClosing(e)
    End Sub
End Class

''' <summary>The classic reader: a tab for each document ShowPDFFile opens.</summary>
Public Class frmHelpReader
    Inherits HidingForm

    Public WithEvents TabControl1 As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _ReturnToReader As ToolStripMenuItem

    Public Sub New(ByVal owner As Form, ByVal returnToReaderMenuItem As ToolStripMenuItem, ByVal tags As clsDocumentTagProcessing)
        Text = "Help Reader"
        Width = 800
        Height = 600
        _ReturnToReader = returnToReaderMenuItem
        Controls.Add(TabControl1)
    End Sub

    Public Sub ShowPDFFile(ByVal fileName As String, ByVal folderName As String, ByVal namedDestination As String)
        Dim fullName As String = Path.Combine(folderName, fileName)
        Dim page As New TabPage(fileName)
        page.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill,
                          .Text = "Document: " & fullName & vbCrLf & "Named destination: " & namedDestination & vbCrLf & vbCrLf &
                                  If(File.Exists(fullName), File.ReadAllText(fullName), "(not found)")})
        TabControl1.TabPages.Add(page)
        TabControl1.SelectedTab = page
        _ReturnToReader.Visible = True
        Show()
        Activate()
    End Sub
End Class

''' <summary>The web video viewer: shows the video's address and description.</summary>
Public Class frmVideo
    Inherits HidingForm

    Private ReadOnly _Info As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill}

    Public Sub New(ByVal owner As Form)
        Text = "Video"
        Width = 640
        Height = 400
        Controls.Add(_Info)
    End Sub

    Public Function WEBUrlEncode(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return Uri.EscapeDataString(text)
    End Function

    Public Sub ShowVideo(ByVal doc As clsDocument)
        Text = "Video - " & doc.ShortDesc
        _Info.Text = "Playing: " & doc.FileLocation & vbCrLf & vbCrLf & doc.ShortDesc & vbCrLf & doc.LongDescAll
    End Sub
End Class

''' <summary>The media player: shows what it plays and the time range; a button asks for the time indexes.</summary>
Public Class frmVideomPlayer
    Inherits HidingForm

    Public Event ChangeTimeIndex(ByVal VideoIndex As Integer)

    Private ReadOnly _Info As New Label With {.Dock = DockStyle.Fill}
    Private WithEvents _TimeIndexButton As New Button With {.Text = "Time Index", .Dock = DockStyle.Bottom}
    Private _DocIndex As Integer = -1

    Public Sub New(ByVal owner As Form)
        Text = "Video Player"
        Width = 640
        Height = 400
        Controls.Add(_Info)
        Controls.Add(_TimeIndexButton)
    End Sub

    Public Sub PlayVideo(ByVal fileOrUrl As String, ByVal timeStart As String, ByVal timeEnd As String, ByVal autoStart As Boolean, ByVal fullScreen As Boolean, ByVal docIndex As Integer, ByVal hasIndexes As Boolean)
        _DocIndex = docIndex
        _TimeIndexButton.Visible = hasIndexes And docIndex > -1
        _Info.Text = "Playing: " & fileOrUrl & vbCrLf & "From: " & timeStart & vbCrLf & "To: " & timeEnd
        Show()
    End Sub

    Public Sub PauseClicked()
        _Info.Text &= vbCrLf & "Paused"
    End Sub

    Private Sub _TimeIndexButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _TimeIndexButton.Click
        RaiseEvent ChangeTimeIndex(_DocIndex)
    End Sub
End Class

''' <summary>The time-index dialog: choosing an entry raises TimeIndex with its key and closes.</summary>
Public Class frmSelectVideo
    Inherits Form

    Public Event TimeIndex(ByVal TimeIndex As Integer)

    Private ReadOnly _Description As New Label With {.Dock = DockStyle.Top, .Height = 80}
    Private WithEvents _List As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}

    Public Sub New()
        Text = "Select Time Index"
        Width = 600
        Height = 400
        StartPosition = FormStartPosition.CenterScreen
        _List.Columns.Add("Start", 80)
        _List.Columns.Add("End", 80)
        _List.Columns.Add("Description", 400)
        Controls.Add(_List)
        Controls.Add(_Description)
    End Sub

    Public Sub SetUpTimeIndex(ByVal description As String)
        _Description.Text = description
    End Sub

    Public Sub AddTimeIndex(ByVal key As String, ByVal timeStart As String, ByVal timeEnd As String, ByVal description As String)
        _List.Items.Add(New ListViewItem({timeStart, timeEnd, description}) With {.Tag = key})
    End Sub

    ''' <summary>Orders the entries by their start time; the first is selected.</summary>
    Public Sub InitialSort()
        Dim items As List(Of ListViewItem) = StableSorted(Of ListViewItem)(_List.Items, AddressOf ByStart)
        _List.Items.Clear()
        _List.Items.AddRange(items.ToArray)
        If items.Count > 0 Then
            items(0).Selected = True
            items(0).Focused = True
        End If
    End Sub

    Private Shared Function ByStart(ByVal a As ListViewItem, ByVal b As ListViewItem) As Integer
        Return StartSeconds(a.Text).CompareTo(StartSeconds(b.Text))
    End Function

    Private Shared Function StartSeconds(ByVal time As String) As Double
        Dim seconds As Double = 0
        For Each part As String In time.Split(":"c)
            seconds = seconds * 60 + Val(part)
        Next
        Return seconds
    End Function

    Private Sub _List_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles _List.ItemActivate
        RaiseEvent TimeIndex(CInt(_List.SelectedItems(0).Tag))
        Close()
    End Sub
End Class
