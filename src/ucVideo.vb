' Searches the help-video records held in _HELPDOCS, lists the matches in a grid, and opens the
' chosen video. Typing, the type checkboxes and the program list each restart TimerSearch. Its
' Tick runs SetupVideoGrid once and then stops the timer, so a burst of input leads to a single
' rebuild from ReturnDataSetofFilteredDocs. Double-click, Enter and the context menu all lead to
' ProcessGridClick, which plays the whole video or opens frmSelectVideo; that form's TimeIndex
' event leaves the chosen start point in _JumpToTimeIndex. Records are joined by MY_ID: header
' records, time-index records with the header's MY_ID, UserSec records whose Link_ID is a header's
' MY_ID, and TELTANOR program records sharing MY_ID with a UserSec record.
Option Explicit On

Imports TELTANORSystem
Imports TELTANORSystem.UIFramework
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.clsDocumentProcessing

''' <summary>
''' Video search UC
''' </summary>
Public Class ucVideo
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stays False until SetupVideoGrid finishes its first rebuild. The type-checkbox and
    ''' program-list handlers only restart the search timer once it is True, so setting up those
    ''' controls does not queue searches.
    ''' </summary>
    Private _MeInitialized As Boolean = False
    ''' <summary>
    ''' Set whenever the search text changes. SetupVideoGrid reads and clears it to put the caret
    ''' back in the search box, because the rebuild disables the control and that drops focus.
    ''' </summary>
    Private _txtfieldhasfocus As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so _fSelectVideo_TimeIndex receives the dialog's TimeIndex event.
    ''' ShowTimeIndexes replaces it with a new form on every call, which moves the handler to that
    ''' form.
    ''' </summary>
    Private WithEvents _fSelectVideo As frmSelectVideo = Nothing
    ''' <summary>
    ''' Index into _HELPDOCS.Docs of the time-index record the user picked, or -1 when nothing was
    ''' picked. ShowTimeIndexes resets it before the dialog opens and _fSelectVideo_TimeIndex sets
    ''' it while the dialog is open.
    ''' </summary>
    Private _JumpToTimeIndex As Integer


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the designer controls, clears the grid and description, and fills the program list.
    ''' ClearSearch also starts TimerSearch, so the first grid fill happens on the first tick after
    ''' construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Makes the control fill whatever container hosts it.
        Me.Dock = DockStyle.Fill
        'Add any initialization after the InitializeComponent() call

        PerformStartupChores()
        '******************************************************************************
        ' Setting this flag to false until all the lookups and combos get loaded.
        ' That keeps search from occuring too frequently
        '******************************************************************************
        _MeInitialized = False

    End Sub

    ''' <summary>
    ''' Passes progress text to the main form's status display.
    ''' </summary>
    Private Sub DisplayStatusInMainForm(ByVal msg As String)
        _mainForm.DisplayStatus(msg)
    End Sub
    '******************************************************************************
    ' Call all the various Setup routines needed.
    '******************************************************************************
    Private Sub PerformStartupChores()

        ClearResultsGrid()
        rtbVideoDescription.Text = ""

        ' Runs last in setup because it enables TimerSearch; the timer's Tick is what first
        ' populates the grid.
        ClearSearch()

    End Sub
#End Region

    ''' <summary>
    ''' Setup the Video Grid and Word list.  Search for the text in each.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PerformSearch()
        ' Sets the folder the grid saves files into, under the user data path, and posts two
        ' status messages. The result rows themselves come from SetupVideoGrid when the timer
        ' ticks.
        grdVideoSearchResults.FileSaveLocation = TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"

        DisplayStatusInMainForm("Validating search parameters ...")

        DisplayStatusInMainForm("Searching ...")

    End Sub

    ''' <summary>
    ''' Clear the Search Panel
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ClearSearchPanel()
        ' If the box held text, clearing it raises TextChanged, which restarts the search timer so
        ' the grid refreshes with no text filter.
        txtVideoSearch.Clear()

    End Sub

    ''' <summary>
    ''' Clear the results grid.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ClearResultsGrid()
        ' ClearGrid is a method of the grid control itself.
        grdVideoSearchResults.ClearGrid()

    End Sub

    ''' <summary>
    ''' Clear both the search criteria and results grid.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ClearAll()
        ' The search panel is cleared first; its text change queues a timer search, while the grid
        ' is emptied at once.
        ClearSearchPanel()
        ClearResultsGrid()
    End Sub

    ''' <summary>
    ''' Show the video description of the selected search result.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdSearchResults_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdVideoSearchResults.CellEnter
        ' Blanks the description, then looks for the header record whose MY_ID matches the row's
        ' colVideoID. The match is trimmed and case-insensitive. It shows the short description, a
        ' separator and the long description. If no header matches, the box stays empty.
        rtbVideoDescription.Text = ""
        ' RowIndex -1 is the column-header row, which has no video.
        If e.RowIndex > -1 And grdVideoSearchResults.RowCount > 0 Then
            If grdVideoSearchResults.Rows(e.RowIndex).Cells("colVideoID").Value IsNot Nothing Then
                ' Only header records are compared, and the first match ends the handler.
                For i As Integer = 0 To _HELPDOCS.Count
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                        If grdVideoSearchResults.Rows(e.RowIndex).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then

                            rtbVideoDescription.Text = _HELPDOCS.Docs(i).ShortDesc & " --- " & vbCrLf & vbCrLf & _HELPDOCS.Docs(i).LongDescAll

                            Exit Sub

                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires for any cell; ProcessGridClick ignores row -1, the column-header row.
    ''' </summary>
    Private Sub grdVideoSearchResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdVideoSearchResults.CellDoubleClick

        ProcessGridClick(e.RowIndex)

    End Sub


    Private Sub grdVideoSearchResults_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdVideoSearchResults.KeyDown
        ' Marking Enter handled on KeyDown stops the grid from moving the current cell down a row.
        ' KeyUp then opens the row the user was actually on.
        If e.KeyData = Keys.Enter Then
            e.Handled = True
        End If
    End Sub

    Private Sub grdVideoSearchResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdVideoSearchResults.KeyUp
        ' Because KeyDown swallowed Enter, CurrentRow is still the row where Enter was pressed.
        If e.KeyData = Keys.Enter AndAlso grdVideoSearchResults.CurrentRow IsNot Nothing Then
            ProcessGridClick(grdVideoSearchResults.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' Selects the program in the list that matches ProgramID, then opens the grid row whose video
    ''' ID matches VideoID. Either argument may be blank to skip its step. Any exception ends the
    ''' method silently.
    ''' </summary>
    Public Sub ShowVideo(ByVal VideoID As String, ByVal ProgramID As String)
        WriteLog("ucvideo-ShowVideo videoid>" & VideoID & "<programID>" & ProgramID)
        Try
            ' Clears every selection first. Each SetSelected call raises SelectedIndexChanged,
            ' which restarts the search timer once the control is initialized.
            If lstVideoSearchPrograms.SelectedItems.Count > 0 Then
                For idx As Integer = 0 To lstVideoSearchPrograms.Items.Count - 1
                    lstVideoSearchPrograms.SetSelected(idx, False)
                Next
            End If

            ' Looks for the program record whose MY_ID equals ProgramID exactly (case-sensitive,
            ' untrimmed). It then selects the list item whose text equals that record's ShortDesc,
            ' since ClearSearch filled the list with those descriptions.
            If ProgramID.Trim.Length > 0 Then
                For i As Integer = 0 To _HELPDOCS.Count
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.TELTANOR) Then
                        If _HELPDOCS.Docs(i).MY_ID = ProgramID Then
                            For jdx As Integer = 0 To lstVideoSearchPrograms.Items.Count - 1
                                If _HELPDOCS.Docs(i).ShortDesc = lstVideoSearchPrograms.Items(jdx).ToString Then
                                    lstVideoSearchPrograms.SetSelected(jdx, True)
                                    Exit For
                                End If
                            Next
                            ' Stops after the first matching program record, whether or not a list
                            ' item was selected for it.
                            Exit For
                        End If
                    End If
                Next
            End If


            ' Searches the rows the grid holds now. The rebuild for the new program selection only
            ' happens on the next timer tick, after this method returns.
            If VideoID.Trim.Length > 0 Then
                For gdx As Integer = 0 To grdVideoSearchResults.RowCount - 1
                    ' A row whose colVideoID is Nothing raises here; the outer Catch ends the
                    ' search.
                    If grdVideoSearchResults.Rows(gdx).Cells("colVideoID").Value.ToString.Trim.ToLower = VideoID.Trim.ToLower Then
                        ProcessGridClick(gdx)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens the video shown in the given grid row. The Static inevent flag keeps one value across
    ''' calls and blocks re-entry while the modal time-index dialog or the player launch is running.
    ''' For example, it ignores an Enter or double-click that arrives meanwhile.
    ''' </summary>
    Sub ProcessGridClick(ByVal row As Integer)
        Static inevent As Boolean = False
        If inevent Then Exit Sub

        inevent = True
        WriteLog("ucvideo - ProcessGridClick row>" & row)

        ' -1 means there is no data row, such as the column-header row.
        If Not row = -1 Then    '2011-02-18
            For i As Integer = 0 To _HELPDOCS.Count
                ' Cells(1) is checked for a value before colVideoID is read, so empty rows are
                ' skipped.
                If grdVideoSearchResults.Rows(row).Cells(1).Value IsNot Nothing Then
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then '8 = header record
                        If grdVideoSearchResults.Rows(row).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                                ' The main form stays disabled while the video is chosen and
                                ' launched, and is enabled again before returning.
                                _mainForm.Enabled = False
                                ' CountVideoTimeIndex put "None" in this column when the video has
                                ' no time-index records. In that case the whole video plays, with
                                ' empty start and end, docidx -1 and HasIndexes False.
                                If grdVideoSearchResults.Rows(row).Cells("colVideoTimeIndex").Value = "None" Then
                                    'play video from start to finish
                                    ShowSelectedVideo(_HELPDOCS.Docs(i), "", "", -1, False)
                                Else
                                    ' Shows the modal picker. When it returns, _JumpToTimeIndex is
                                    ' -1 if the user closed it without choosing, and then nothing
                                    ' plays.
                                    ShowTimeIndexes(i)

                                    If _JumpToTimeIndex > -1 Then
                                        ' Passes the chosen record's TimeStart and TimeEnd, with
                                        ' the header index as docidx. The picker's first entry was
                                        ' registered with the header's own index, so choosing it
                                        ' hands over the header's own times.
                                        ShowSelectedVideo(_HELPDOCS.Docs(i), _HELPDOCS.Docs(_JumpToTimeIndex).TimeStart, _HELPDOCS.Docs(_JumpToTimeIndex).TimeEnd, i, True)
                                    End If
                                End If
                                _mainForm.Enabled = True
                                ' The flag must be reset before this early exit, or every later
                                ' call would return at once.
                                inevent = False
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Next

        End If
        ' Also reset when no header matched the row.
        inevent = False
    End Sub
    '*********************************************************************************
    '* Name: ShowTimeIndexes()
    '* Purpose: List the time indexes of the video and let the user pick where to start
    '*********************************************************************************
    Private Sub ShowTimeIndexes(ByVal idx As Integer)

        ' Starting at -1 means a dialog closed without a choice makes ProcessGridClick play
        ' nothing.
        _JumpToTimeIndex = -1

        ' A new form each time; because the field is WithEvents, the TimeIndex handler follows the
        ' new instance.
        _fSelectVideo = New frmSelectVideo

        ' Gives the dialog the video's short and long description as its heading text.
        _fSelectVideo.SetUpTimeIndex(_HELPDOCS.Docs(idx).ShortDesc & vbCrLf & vbCrLf & _HELPDOCS.Docs(idx).LongDescAll)

        ' The first entry is the full video, registered under the header's document index.
        _fSelectVideo.AddTimeIndex(idx, "0:00:00", "", "Show Full Video")

        ' Adds every time-index record sharing the header's MY_ID. Each is added with its index in
        ' Docs, so the dialog's choice maps straight back to that record.
        For i2 As Integer = 0 To _HELPDOCS.Count                       ' Time Index
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i2).Line_Type, DocLineType.TimeIndex) Then
                If _HELPDOCS.Docs(idx).MY_ID = _HELPDOCS.Docs(i2).MY_ID Then
                    _fSelectVideo.AddTimeIndex(i2, _HELPDOCS.Docs(i2).TimeStart, _HELPDOCS.Docs(i2).TimeEnd, _HELPDOCS.Docs(i2).ShortDesc)
                End If
            End If
        Next

        _fSelectVideo.InitialSort()

        ' Blocks until the user closes the dialog; the TimeIndex event fires during this call.
        _fSelectVideo.ShowDialog()

    End Sub

    ''' <summary>
    ''' Resets the search text, rebuilds the program list from the records, and restarts the search
    ''' timer.
    ''' </summary>
    Public Sub ClearSearch()
        txtVideoSearch.Text = ""
        ' The list shows each TELTANOR record's description that has a UserSec record with the
        ' same MY_ID. Checking Contains on the joined IDs keeps a program from being listed twice.
        lstVideoSearchPrograms.Items.Clear()

        ' Holds bracketed IDs, for example "[A][B]". The brackets stop ID "A" from matching inside
        ' "[AB]".
        Dim program_security_ids As String = ""
        For i As Integer = 0 To _HELPDOCS.Count
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.TELTANOR) Then
                For j As Integer = 0 To _HELPDOCS.Count
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, DocLineType.UserSec) Then
                        If _HELPDOCS.Docs(i).MY_ID = _HELPDOCS.Docs(j).MY_ID And Not program_security_ids.Contains("[" & _HELPDOCS.Docs(j).MY_ID & "]") Then
                            lstVideoSearchPrograms.Items.Add(_HELPDOCS.Docs(i).ShortDesc)
                            program_security_ids &= "[" & _HELPDOCS.Docs(j).MY_ID & "]"
                        End If
                    End If
                Next
            End If
        Next

        ' Turning the timer off and on restarts its interval, so the search runs one interval
        ' after the last change. The other handlers use the same toggle.
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True

    End Sub

    '******************************************************************************
    ' This routine should create the required datatables for Grid Control to
    ' handle any fetch call and subsequent paging operation by user.
    ' These routine builds a DataTable that contains column definitions and the
    ' lines that satisfy the filter
    '******************************************************************************
    Public Function ReturnDataSetofFilteredDocs(ByVal SearchText As String, ByVal grid As TELTANORGridNET) As DataSet

        ' Trimmed and lowercased once; the record fields are lowercased before comparing, so the
        ' text search is a case-insensitive substring match.
        SearchText = SearchText.Trim.ToLower
        Dim ds As DataSet = New DataSet
        Dim dRow As DataRow
        Dim column As DataColumn
        Dim tbFilteredDocs As DataTable = New DataTable()
        tbFilteredDocs.TableName = "FilteredDocs"

        Try

            '**********************************************************************
            ' Create DataTable to store lines that pass filter
            '**********************************************************************

            ' Gather and establish columns matching to those of the grid control
            ' It is important that all columns handled by datagrid control have a
            ' corresponding data column in order to assign a column to a datagrid
            ' when using datagrid control's datasource facility
            '**********************************************************************

            For i As Integer = 0 To grid.Columns.Count - 1
                ' Creates one DataColumn per grid column, named by its DataPropertyName, so
                ' binding finds every column. The update date is typed DateTime so sorting on it
                ' is chronological rather than alphabetical.
                column = New DataColumn()
                column.ColumnName = grid.Columns(i).DataPropertyName
                Select Case grid.Columns(i).DataPropertyName
                    Case "dcolVideoUpdateDate"
                        column.DataType = System.Type.GetType("System.DateTime")
                    Case Else
                        column.DataType = System.Type.GetType("System.String")
                End Select
                tbFilteredDocs.Columns.Add(column)
            Next
            '**********************************************************************
            ' Since the original file is not ordered we will make sure the resulting
            ' datatable is ordered by keys thus guaranteeing sorted display on the
            ' grid for the columns whose datapropertyname appertains to the key.
            '**********************************************************************
            tbFilteredDocs.DefaultView.Sort = _
            String.Format("{0} {1}", "dcolVideoProgramDesc", "ASC")

            '**********************************************************************
            ' Populate FilteredDoctable with rows that pass through the filter.
            '**********************************************************************
            Dim program_security_ids As String = "*All*"
            ' "*All*" means no program filter. Otherwise, each selected list text is mapped back
            ' case-insensitively to the first program record with that ShortDesc, and its MY_ID is
            ' added in brackets.
            If lstVideoSearchPrograms.SelectedItems.Count > 0 Then
                program_security_ids = ""
                For Each selecteditem As String In lstVideoSearchPrograms.SelectedItems
                    For i As Integer = 0 To _HELPDOCS.Count
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.TELTANOR) Then
                            If _HELPDOCS.Docs(i).ShortDesc.ToLower = selecteditem.ToLower Then
                                program_security_ids &= "[" & _HELPDOCS.Docs(i).MY_ID & "]"
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If

            ' Only header records go further, and only those for which CheckUsersec returns True
            ' for "HSV" with the record's Security_ID.
            For i As Integer = 0 To _HELPDOCS.Count

                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) And CheckUsersec("HSV", _HELPDOCS.Docs(i).Security_ID) Then

                    Dim nextrecord_ok As Boolean = True
                    '*************************************************
                    ' Valid the Security ID for the Program ID
                    '*************************************************
                    If Not program_security_ids = "*All*" Then
                        ' With a program filter, a header is kept only if some UserSec record has
                        ' Link_ID equal to the header's MY_ID and its own MY_ID in the selected
                        ' set. The scan stops at the first such record.
                        nextrecord_ok = False
                        For j As Integer = 0 To _HELPDOCS.Count
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, DocLineType.UserSec) Then
                                If _HELPDOCS.Docs(j).Link_ID = _HELPDOCS.Docs(i).MY_ID Then 'is it a program in the list of selected Program IDs
                                    nextrecord_ok = program_security_ids.Contains("[" & _HELPDOCS.Docs(j).MY_ID & "]")
                                    If nextrecord_ok Then Exit For
                                End If
                            End If
                        Next
                    Else
                        nextrecord_ok = True
                    End If

                    If nextrecord_ok Then
                        ' The type checkboxes are only consulted when the program filter passed,
                        ' and their answer replaces the flag.
                        nextrecord_ok = MatchKeyType(_HELPDOCS.Docs(i).TheType)
                    End If


                    ' The row is dropped when the search text appears in none of ShortDesc,
                    ' LongDescAll or KeyWordsAll. For example, "print" keeps a header whose
                    ' keywords contain "Printing".
                    If SearchText.Trim.Length > 0 Then
                        If Not _HELPDOCS.Docs(i).ShortDesc.ToLower.Contains(SearchText.ToLower) And _
                            Not _HELPDOCS.Docs(i).LongDescAll.ToLower.Contains(SearchText.ToLower) And _
                            Not _HELPDOCS.Docs(i).KeyWordsAll.ToLower.Contains(SearchText.ToLower) Then

                            nextrecord_ok = False
                        End If
                    End If

                    If nextrecord_ok Then
                        ' Create a new row and populate with field values from the lines of interest
                        '==========================================
                        dRow = tbFilteredDocs.NewRow
                        ' Note that the columns you need to parse need to labeled exactly as the label some as 
                        ' the DataPropertyName value
                        Select Case _HELPDOCS.Docs(i).TheType.ToLower
                            ' The four known types get fixed capitalization, so "HOWTO" shows as
                            ' "HowTo"; any other type is shown as stored.
                            Case "howto" : dRow.Item("dcolVideoType") = "HowTo"
                            Case "quiktip" : dRow.Item("dcolVideoType") = "QuikTip"
                            Case "demo" : dRow.Item("dcolVideoType") = "Demo"
                            Case "training" : dRow.Item("dcolVideoType") = "Training"
                            Case Else : dRow.Item("dcolVideoType") = _HELPDOCS.Docs(i).TheType 'maybe never enters here
                        End Select

                        dRow.Item("dcolVideoSecurity") = _HELPDOCS.Docs(i).Security_ID
                        dRow.Item("dcolVideoDesc") = _HELPDOCS.Docs(i).ShortDesc

                        ' UpdateDate is read as year in characters 0–3, month in 4–5 and day in
                        ' 6–7, then rebuilt as month/day/year for invariant parsing. For example,
                        ' "20140305" becomes "03/05/2014", which is 5 March 2014.
                        Try

                            ''************************************************************
                            ''* Note: the column dcolVideoUpdateDate is a DateTime column
                            ''************************************************************ 
                            Dim dat As DateTime = _
                                DateTime.Parse(_HELPDOCS.Docs(i).UpdateDate.Substring(4, 2) & "/" & _HELPDOCS.Docs(i).UpdateDate.Substring(6, 2) & "/" & _HELPDOCS.Docs(i).UpdateDate.Substring(0, 4), Globalization.CultureInfo.InvariantCulture)
                            dRow.Item("dcolVideoUpdateDate") = dat

                        Catch ex As Exception
                            ' A string that is too short, or a date that won't parse, raises in
                            ' the Substring or Parse call, and the row gets this fixed date
                            ' instead.
                            dRow.Item("dcolVideoUpdateDate") = DateTime.Parse("01/01/2012")

                        End Try

                        Try

                            ' Stores "None", or "Yes (n)" from CountVideoTimeIndex. Other code
                            ' compares the column with the exact text "None".
                            dRow.Item("dcolVideoTimeIndex") = CountVideoTimeIndex(_HELPDOCS.Docs(i).MY_ID)

                        Catch ex As Exception
                            dRow.Item("dcolVideoTimeIndex") = "None"
                        End Try

                        dRow.Item("dcolVideoURL") = _HELPDOCS.Docs(i).FileLocation
                        dRow.Item("dcolVideoID") = _HELPDOCS.Docs(i).MY_ID

                        ' Every UserSec record linked to this header is applied in turn. When
                        ' several link to it, the last one sets the program ID and program
                        ' description, and a concatenating option can append more than once.
                        For si As Integer = 0 To _HELPDOCS.Count
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(si).Line_Type, DocLineType.UserSec) Then
                                If _HELPDOCS.Docs(si).Link_ID = _HELPDOCS.Docs(i).MY_ID Then

                                    If _HELPDOCS.Docs(si).ShortDesc.Trim.Length > 0 Then
                                        ' DescriptionNotUsed and DescriptionReplace leave the
                                        ' description unchanged. DescriptionConcatenated appends "
                                        ' Program: " and the link's ShortDesc. Any other option
                                        ' replaces it with the link's ShortDesc. None of this
                                        ' happens when the link's ShortDesc is blank.
                                        Select Case _HELPDOCS.Docs(si).Description_Option
                                            Case clsDocument.DescOption.DescriptionNotUsed
                                            Case clsDocument.DescOption.DescriptionConcatenated : dRow.Item("dcolVideoDesc") = dRow.Item("dcolVideoDesc").ToString & " Program: " & _HELPDOCS.Docs(si).ShortDesc
                                            Case clsDocument.DescOption.DescriptionReplace : dRow.Item("dcolVideoDesc") = dRow.Item("dcolVideoDesc").ToString
                                            Case Else : dRow.Item("dcolVideoDesc") = _HELPDOCS.Docs(si).ShortDesc
                                        End Select
                                    End If

                                    ' The program ID comes from the UserSec record, not the
                                    ' header.
                                    dRow.Item("dcolVideoProgramID") = _HELPDOCS.Docs(si).MY_ID

                                    ' The program description comes from the TELTANOR record with
                                    ' the same MY_ID as the link record.
                                    For pgm As Integer = 0 To _HELPDOCS.Count
                                        If _HELPDOCS.Docs(si).MY_ID = _HELPDOCS.Docs(pgm).MY_ID And _HELPDOCS.MatchLineType(_HELPDOCS.Docs(pgm).Line_Type, DocLineType.TELTANOR) Then
                                            dRow.Item("dcolVideoProgramDesc") = _HELPDOCS.Docs(pgm).ShortDesc
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If
                        Next
                        ' Add row to the table
                        '=====================
                        tbFilteredDocs.Rows.Add(dRow)
                    End If
                End If
            Next i

            '=========================================
            ' Add the data table to ds
            '=========================================
            tbFilteredDocs.AcceptChanges()
            ' AcceptChanges marks every row unchanged before the table is handed to the grid.
            ds.Tables.Add(tbFilteredDocs)

        Catch ex As Exception
            ' Any failure returns Nothing, and SetupVideoGrid binds whatever is returned.
            ds = Nothing
        End Try
        Return ds

    End Function
    ''' <summary>
    ''' Counts time-index records whose MY_ID equals key exactly (case-sensitive). The total
    ''' reported is one more than that count, matching the extra full-video entry ShowTimeIndexes
    ''' lists. For example, two records give "Yes (3)".
    ''' </summary>
    Private Function CountVideoTimeIndex(ByVal key As String) As String
        Dim count_time_index As Integer = 0
        For i2 As Integer = 0 To _HELPDOCS.Count
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i2).Line_Type, DocLineType.TimeIndex) Then
                If key = _HELPDOCS.Docs(i2).MY_ID Then
                    count_time_index += 1
                End If
            End If
        Next
        ' "None" is the sentinel that ProcessGridClick, the mouse handler and the tooltip code
        ' test for.
        If count_time_index = 0 Then
            Return "None"
        Else
            Return "Yes (" & (count_time_index + 1).ToString.Trim & ")"
        End If
    End Function
    ''' <summary>
    ''' Passes a record type when any checked box's word appears in it, compared case-insensitively
    ''' as a substring. "Unknown" covers types containing none of the four words. A type such as
    ''' "HowTo Demo" passes if either box is checked. An exception, such as a Nothing key, gives
    ''' False.
    ''' </summary>
    Private Function MatchKeyType(ByVal key As String) As Boolean
        Try
            If qcbVideoHowTo.Checked And key.ToLower.Contains("howto") Then
                Return True
            ElseIf qcbVideoQuikTip.Checked And key.ToLower.Contains("quiktip") Then
                Return True
            ElseIf qcbVideoDemo.Checked And key.ToLower.Contains("demo") Then
                Return True
            ElseIf qcbVideoTraining.Checked And key.ToLower.Contains("training") Then
                Return True
            ElseIf qcbVideoUnknown.Checked And _
                                Not (key.ToLower.Contains("howto") Or _
                                     key.ToLower.Contains("quiktip") Or _
                                     key.ToLower.Contains("demo") Or _
                                     key.ToLower.Contains("training")) Then
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Typing marks that the search box should get focus back and restarts the search timer.
    ''' </summary>
    Private Sub txtVideoSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVideoSearch.TextChanged
        _txtfieldhasfocus = True
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the current filters while the control is disabled. It binds the new
    ''' DataSet, applies column visibility, shows the first row's description and sorts by update
    ''' date, newest first.
    ''' </summary>
    Public Sub SetupVideoGrid()
        Me.Enabled = False

        Try
            Dim dset As DataSet = ReturnDataSetofFilteredDocs(txtVideoSearch.Text, grdVideoSearchResults)

            With grdVideoSearchResults
                ' Old rows are cleared before the new data is bound.
                If Me.grdVideoSearchResults.RowCount > 0 Then
                    .ClearGrid()
                End If

                ' The grid stays hidden while the data source changes, so it does not repaint
                ' part-way through.
                .Visible = False

                Try
                    .DataSource = dset
                    ' Must equal the TableName set in ReturnDataSetofFilteredDocs.
                    .DataMember = "FilteredDocs"
                Catch ex As Exception
                End Try

                grdVideoSearchResults.Visible = True
            End With
            ' Visibility is only applied when rows exist, so an empty result keeps the columns as
            ' they were.
            If Me.grdVideoSearchResults.RowCount > 0 Then
                Try
                    ' set the visible property of columns here
                    grdVideoSearchResults.Columns("colVideoType").Visible = Not qcbHideType.Checked
                    grdVideoSearchResults.Columns("colVideoProgramDesc").Visible = Not qcbHideProgramDesc.Checked
                    grdVideoSearchResults.Columns("colVideoUpdateDate").Visible = Not qcbHideUpdateDate.Checked
                    grdVideoSearchResults.Columns("colVideoProgramID").Visible = Not qcbHideProgramID.Checked
                    grdVideoSearchResults.Columns("colVideoSecurity").Visible = Not qcbHideSecurity.Checked
                    grdVideoSearchResults.Columns("colVideoDesc").Visible = Not qcbHideVideoDesc.Checked
                    grdVideoSearchResults.Columns("colVideoID").Visible = Not qcbHideVideoID.Checked
                    grdVideoSearchResults.Columns("colVideoTimeIndex").Visible = Not qcbHideTimeIndex.Checked
                    ' Declaring the value type as DateTime lets the grid compare the date column
                    ' as dates when sorting.
                    grdVideoSearchResults.Columns("colVideoUpdateDate").ValueType = GetType(DateTime)

                Catch ex As Exception

                End Try
            End If
            ' Fills the description from whichever row is first in the grid at this point.
            rtbVideoDescription.Text = ""
            If grdVideoSearchResults.RowCount > 0 Then
                For i As Integer = 0 To _HELPDOCS.Count
                    If grdVideoSearchResults.Rows(0).Cells("colVideoID").Value IsNot Nothing Then
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then '8 = header record 
                            If grdVideoSearchResults.Rows(0).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                                rtbVideoDescription.Text = _HELPDOCS.Docs(i).ShortDesc & " --- " & vbCrLf & vbCrLf & _HELPDOCS.Docs(i).LongDescAll
                                grdVideoSearchResults.Sort(grdVideoSearchResults.Columns("colVideoUpdateDate"), System.ComponentModel.ListSortDirection.Descending)
                                Me.Enabled = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            ' Sorts by update date, newest first, even when the header loop above found no match
            ' for row 0.
            If grdVideoSearchResults.RowCount > 0 AndAlso grdVideoSearchResults.Rows(0).Cells(1).Value IsNot Nothing Then '2011-02-16 End() error
                grdVideoSearchResults.Sort(grdVideoSearchResults.Columns("colVideoUpdateDate"), System.ComponentModel.ListSortDirection.Descending)
            End If
        Catch ex As Exception

        End Try

        ' From here on, the checkbox and program-list handlers are allowed to restart the search.
        _MeInitialized = True
        Me.Enabled = True

        ' Disabling the control during the rebuild dropped focus. When the user was typing, focus
        ' goes back to the search box with the caret at the end so typing can continue.
        If _txtfieldhasfocus Then
            _txtfieldhasfocus = False

            If txtVideoSearch.Text.Length > 0 Then
                txtVideoSearch.SelectionStart = txtVideoSearch.Text.Length
                txtVideoSearch.Focus()
            End If

            txtVideoSearch.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Chooses between two players. _VideoMPlayer is used when FileLocation_OLD is non-empty or the
    ''' URL matches neither of the two embed-address patterns; it gets the location, the time range,
    ''' docidx and HasIndexes. Otherwise _VideoViewer gets the whole record. Failures end the method
    ''' silently.
    ''' </summary>
    Private Sub ShowSelectedVideo(ByVal DocInfo As clsDocument, ByVal TimeStart As String, ByVal TimeEnd As String, ByVal docidx As Integer, ByVal HasIndexes As Boolean)
        WriteLog("ucvideo - ShowSelectedVideo - DocInfo myid>" & DocInfo.MY_ID)
        If DocInfo.FileLocation_OLD.Length > 0 Or Not (DocInfo.FileLocation.ToLower.Contains("//player.vimeo.com/video/") Or
                     DocInfo.FileLocation.ToLower.Contains("https://teltanor.viewscreencasts.com/embed/")) Then
            Try
                _VideoMPlayer.PlayVideo(DocInfo.FileLocation, TimeStart, TimeEnd, True, False, docidx, HasIndexes)
                Try
                    _VideoMPlayer.Show()
                    _VideoMPlayer.Focus()
                    Exit Sub
                Catch ex As Exception
                End Try
            Catch ex As Exception
                Exit Sub
            End Try
        Else
            Try
                _VideoViewer.ShowVideo(DocInfo)
                Try
                    _VideoViewer.Show()
                    _VideoViewer.Focus()
                    Exit Sub
                Catch ex As Exception
                    Try
                        ' InnerException may be Nothing, so building the log text can itself
                        ' throw; the inner Try absorbs that.
                        WriteLog("ucvideo - ShowSelectedVideo - had error>" & ex.InnerException.ToString)
                    Catch
                    End Try
                End Try
            Catch ex As Exception
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The five type checkboxes share this handler, which only restarts the search after the first
    ''' rebuild.
    ''' </summary>
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbVideoHowTo.CheckedChanged, qcbVideoQuikTip.CheckedChanged, qcbVideoDemo.CheckedChanged, qcbVideoTraining.CheckedChanged, qcbVideoUnknown.CheckedChanged 'Checked changed, On by default
        If _MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
    End Sub

    Private Sub lstVideoSearchPrograms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstVideoSearchPrograms.SelectedIndexChanged
        ' The Static flag keeps a selection change that happens inside this handler from
        ' re-entering it.
        Static inevent As Boolean = False
        If inevent Then Exit Sub

        inevent = True

        If _MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
        inevent = False

    End Sub

    Private Sub grdVideoSearchResults_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdVideoSearchResults.MouseUp

        ' Hit-tests the pointer to find the row under it, for both right and left clicks.
        Dim dgH As DataGridView.HitTestInfo = grdVideoSearchResults.HitTest(e.Location.X, e.Location.Y)
        Dim RowIndex As Integer = dgH.RowIndex

        If RowIndex > -1 Then

            Try
                ' Makes the clicked row current, so the menu commands and the clipboard copy act
                ' on that row.
                grdVideoSearchResults.CurrentCell = grdVideoSearchResults.Rows(RowIndex).Cells(0)
            Catch ex As Exception
            End Try


            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A new menu is built on each right-click, with the time-index entries for this
                ' row.
                Dim cm As New ContextMenu
                Dim cmitm1 As New System.Windows.Forms.MenuItem("&View Video [F3]")
                Dim cmitm2 As New System.Windows.Forms.MenuItem("&View Video Information [F5]")
                Dim cmitm3 As New System.Windows.Forms.MenuItem("&Copy Video Link to Clipboard")

                AddHandler cmitm1.Click, AddressOf OpenVideo
                cm.MenuItems.Add(cmitm1)

                ' Adds one entry per time-index record of this video. Each Tag holds
                ' "row:docindex", for example "3:57", which OpenVideoIndex reads back. PadRight
                ' makes Substring(0, 60) valid for descriptions shorter than 60 characters.
                If Not grdVideoSearchResults.Rows(RowIndex).Cells("colVideoTimeIndex").Value = "None" Then
                    For i As Integer = 0 To _HELPDOCS.Count
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.TimeIndex) Then
                            If grdVideoSearchResults.Rows(RowIndex).Cells("colVideoID").Value.ToString = _HELPDOCS.Docs(i).MY_ID Then
                                Dim idxmenu As New System.Windows.Forms.MenuItem("&View Video Start: " & _HELPDOCS.Docs(i).TimeStart & " - " & _HELPDOCS.Docs(i).ShortDesc.ToString.PadRight(60).Substring(0, 60).Trim)
                                idxmenu.Tag = RowIndex.ToString.Trim & ":" & i.ToString.Trim
                                AddHandler idxmenu.Click, AddressOf OpenVideoIndex
                                cm.MenuItems.Add(idxmenu)
                            End If
                        End If
                    Next

                End If

                AddHandler cmitm2.Click, AddressOf ViewVideoInfo
                cm.MenuItems.Add(cmitm2)

                AddHandler cmitm3.Click, AddressOf CopyLinkToClipboard
                cm.MenuItems.Add(cmitm3)

                ' Shown at the pointer, in grid coordinates.
                cm.Show(grdVideoSearchResults, New Point(e.X, e.Y))

            Else
                ' Any other button copies the video's FileLocation to the clipboard, as the cell
                ' tooltips describe.
                Dim r As Integer = grdVideoSearchResults.CurrentRow.Index
                If Not r = -1 Then
                    For i As Integer = 0 To _HELPDOCS.Count
                        If grdVideoSearchResults.Rows(r).Cells(1).Value IsNot Nothing Then
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then '8 = header record
                                If grdVideoSearchResults.Rows(r).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                                        My.Computer.Clipboard.SetText(_HELPDOCS.Docs(i).FileLocation)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Menu handler. It finds the header record for the current row's video ID and copies its
    ''' FileLocation to the clipboard.
    ''' </summary>
    Public Sub CopyLinkToClipboard(ByVal Sender As Object, ByVal e As EventArgs)

        Dim r As Integer = grdVideoSearchResults.CurrentRow.Index
        If Not r = -1 Then
            For i As Integer = 0 To _HELPDOCS.Count
                If grdVideoSearchResults.Rows(r).Cells(1).Value IsNot Nothing Then
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then '8 = header record
                        If grdVideoSearchResults.Rows(r).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                                My.Computer.Clipboard.SetText(_HELPDOCS.Docs(i).FileLocation)
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Plays a video from a time index chosen in the context menu. It splits the item's Tag into
    ''' grid row and Docs index, finds the header for that row's video ID, and passes the time-index
    ''' record's start and end.
    ''' </summary>
    Private Sub OpenVideoIndex(ByVal Sender As Object, ByVal e As EventArgs)
        Dim miSender As System.Windows.Forms.MenuItem
        Dim RowIdx As String()

        miSender = Sender

        ' Only entries built for time indexes carry this text and a Tag in "row:docindex" form.
        If miSender.Text.ToLower.Contains(("View Video Start").ToLower) Then
            RowIdx = Split(miSender.Tag, ":")
            ' At least two parts are needed; each must lie between 0 and 9999.
            If RowIdx.GetUpperBound(0) > 0 Then
                If Val(RowIdx(0)) >= 0 And Val(RowIdx(0)) <= 9999 And Val(RowIdx(1)) >= 0 And Val(RowIdx(1)) <= 9999 Then

                    For i As Integer = 0 To _HELPDOCS.Count
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                            If grdVideoSearchResults.Rows(RowIdx(0)).Cells("colVideoID").Value.ToString = _HELPDOCS.Docs(i).MY_ID Then
                                ' The Tag parts are strings that VB converts to Integer when used
                                ' as indexes.
                                ShowSelectedVideo(_HELPDOCS.Docs(i), _HELPDOCS.Docs(RowIdx(1)).TimeStart, _HELPDOCS.Docs(RowIdx(1)).TimeEnd, i, True)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Acts only for the "View Video" item and opens the current row through ProcessGridClick.
    ''' Errors, such as having no current row, are ignored.
    ''' </summary>
    Private Sub OpenVideo(ByVal Sender As Object, ByVal e As EventArgs)
        If CType(Sender, System.Windows.Forms.MenuItem).Text.ToLower = "&View Video [F3]".ToLower Then

            Try

                ProcessGridClick(grdVideoSearchResults.CurrentRow.Index)

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Attached as a Click handler even though it takes no parameters, which VB's relaxed delegate
    ''' conversion permits. It shows the current row's video type, update date, ID, descriptions and
    ''' keywords.
    ''' </summary>
    Sub ViewVideoInfo()
        If grdVideoSearchResults.CurrentRow.Index = -1 Then
            Exit Sub
        End If

        For i As Integer = 0 To _HELPDOCS.Count
            If grdVideoSearchResults.Rows(grdVideoSearchResults.CurrentRow.Index).Cells(1).Value IsNot Nothing Then
                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then '8 = header record
                    If grdVideoSearchResults.Rows(grdVideoSearchResults.CurrentRow.Index).Cells("colVideoID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, DocLineType.DocumentHeader) Then
                            Dim TypeOfDoc As String = ""
                            Select Case _HELPDOCS.Docs(i).TheType.ToLower
                                Case "howto" : TypeOfDoc = "HowTo"
                                Case "quiktip" : TypeOfDoc = "QuikTip"
                                Case "demo" : TypeOfDoc = "Demo"
                                Case "training" : TypeOfDoc = "Training"
                                Case Else : TypeOfDoc = _HELPDOCS.Docs(i).TheType
                            End Select

                            Dim KeyWordsOfDoc As String = ""
                            ' The keyword line is only shown when the record has keywords.
                            If _HELPDOCS.Docs(i).KeyWordsAll.Trim.Length > 0 Then
                                KeyWordsOfDoc = "Key Words:" & _HELPDOCS.Docs(i).KeyWordsAll
                            End If

                            ' The date is the row's, read from UpdateDate when the grid rows were
                            ' built, or the fixed date that stands for a short or unparseable one.
                            MsgBox("Type: " & TypeOfDoc & "    Update Date: " & CStr(grdVideoSearchResults.Rows(grdVideoSearchResults.CurrentRow.Index).Cells("colVideoUpdateDate").Value) & "    ID: " & _HELPDOCS.Docs(i).MY_ID & vbCrLf & vbCrLf & _HELPDOCS.Docs(i).ShortDesc & vbCrLf & vbCrLf & _HELPDOCS.Docs(i).LongDescAll & vbCrLf & vbCrLf & KeyWordsOfDoc, vbInformation + vbOKOnly, "Video Information")
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each tick does one rebuild and then disables the timer, so the timer acts as a one-shot
    ''' delay restarted by every input change.
    ''' </summary>
    Private Sub TimerSearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSearch.Tick

        SetupVideoGrid()

        TimerSearch.Enabled = False

    End Sub

    ''' <summary>
    ''' All eight hide checkboxes share this handler, which reapplies every column's visibility, but
    ''' only when the grid has rows.
    ''' </summary>
    Private Sub qcbHide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qcbHideType.CheckedChanged, qcbHideProgramDesc.CheckedChanged, qcbHideUpdateDate.CheckedChanged, qcbHideProgramID.CheckedChanged, qcbHideSecurity.CheckedChanged, qcbHideVideoDesc.CheckedChanged, qcbHideVideoID.CheckedChanged, qcbHideTimeIndex.CheckedChanged

        If Me.grdVideoSearchResults.RowCount > 0 Then
            Try
                ' set the visible property of columns here
                grdVideoSearchResults.Columns("colVideoType").Visible = Not qcbHideType.Checked
                grdVideoSearchResults.Columns("colVideoProgramDesc").Visible = Not qcbHideProgramDesc.Checked
                grdVideoSearchResults.Columns("colVideoID").Visible = Not qcbHideVideoID.Checked
                grdVideoSearchResults.Columns("colVideoUpdateDate").Visible = Not qcbHideUpdateDate.Checked
                grdVideoSearchResults.Columns("colVideoProgramID").Visible = Not qcbHideProgramID.Checked
                grdVideoSearchResults.Columns("colVideoTimeIndex").Visible = Not qcbHideTimeIndex.Checked
                grdVideoSearchResults.Columns("colVideoSecurity").Visible = Not qcbHideSecurity.Checked
                grdVideoSearchResults.Columns("colVideoDesc").Visible = Not qcbHideVideoDesc.Checked

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Raised by frmSelectVideo while it is shown modally; ProcessGridClick reads the value after
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub _fSelectVideo_TimeIndex(ByVal TimeIndex As Integer) Handles _fSelectVideo.TimeIndex
        _JumpToTimeIndex = TimeIndex
    End Sub

    ''' <summary>
    ''' Builds a tooltip from the column position (0–8 is assumed to follow the grid's column order)
    ''' and adds a usage hint. The hint depends on whether the row's colVideoTimeIndex says "None".
    ''' </summary>
    Private Sub grdVideoSearchResults_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdVideoSearchResults.CellFormatting
        Try
            Dim ToolTip As String = ""

            Select Case e.ColumnIndex
                Case 0
                    ToolTip = "Type of Video"
                Case 1
                    ToolTip = "Short Description of Video"
                Case 2
                    ToolTip = "If a video has one or more Time Index where the video can start."
                Case 3
                    ToolTip = "Short Description of Program that is related to video"
                Case 4
                    ToolTip = "Video's Publish or Update Date"
                Case 5
                    ToolTip = "Program ID"
                Case 6
                    ToolTip = "Use this Security ID to turn off this Video"
                Case 7
                    ToolTip = "Video URL"
                Case 8
                    ToolTip = "Video ID"
            End Select

            ' A row with no time-index value gets the plain double-click hint. Any exception, such
            ' as one for row -1, falls to the Catch, which tries to set the plain hint alone.
            If grdVideoSearchResults.Rows(e.RowIndex).Cells("colVideoTimeIndex").Value IsNot Nothing Then

                If grdVideoSearchResults.Rows(e.RowIndex).Cells("colVideoTimeIndex").Value.ToString = "None" Then
                    grdVideoSearchResults.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ToolTip & " - Double Click to View Video. Click to Copy Video Link to Clipboard"
                Else
                    grdVideoSearchResults.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ToolTip & " - Double Click or Right Click to list the Time Indexes for the Video. Click to Copy Video Link to Clipboard"
                End If

            Else
                grdVideoSearchResults.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ToolTip & " - Double Click to View Video. Click to Copy Video Link to Clipboard"
            End If
        Catch ex As Exception
            Try
                grdVideoSearchResults.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = "Double Click to View Video. Click to Copy Video Link to Clipboard"
            Catch

            End Try
        End Try

    End Sub



    Private Sub grdVideoSearchResults_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdVideoSearchResults.CellContentClick

    End Sub

End Class
