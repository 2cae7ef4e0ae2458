' A user control that searches help-document keys and opens the chosen document. Typing, ticking a
' key-type box or picking documents in the list restarts TimerSearch. Its tick calls
' SetupHelpDocsGrid, which binds the grid to the table built by ReturnDataSetofFilteredDocs from
' the shared _HELPPTAG tags and _HELPDOCS documents. Double-clicking a row, pressing Enter or
' using the context menu calls ProcessGridClick. It downloads and shows the document, then starts
' BackgroundWorker1, which about 1.5 seconds later marshals ChangeFileLoadedStatus onto the UI
' thread to refresh the row's loaded column from _LastDocument and _LastDocumentRow.
Imports TELTANORSystem.GUI
Imports System.Threading
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class ucKeys
    ''' <summary>
    ''' File name of the last opened document, built as MY_ID plus the extension of FileLocation
    ''' (for example "ABC" with a .pdf location gives "ABC.pdf"); it is empty when no status refresh
    ''' is pending.
    ''' </summary>
    Dim _LastDocument As String = ""
    ''' <summary>
    ''' Grid row of the last opened document; -1 means no refresh is pending, and
    ''' ChangeFileLoadedStatus returns at once in that case.
    ''' </summary>
    Dim _LastDocumentRow As Integer = -1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Filling the parent lets the control take whatever panel hosts it.
        Me.Dock = DockStyle.Fill
        ' Startup assigns the checkboxes, which fires CheckedChanged, but MeInitialized is still
        ' False here, so no search timer is started during construction.
        PerformStartupChores()
        ' The flag stays False until the first SetupHelpDocsGrid run, so checkbox and list changes
        ' only trigger searches after a grid has been built once.
        MeInitialized = False
    End Sub

    Public Sub ChangeFileLoadedStatus()
        ' If nothing is pending, the method returns without clearing anything.
        If _LastDocument.Trim.Length = 0 Or _LastDocumentRow = -1 Then
            Exit Sub
        End If
        ' Any grid or lookup error is swallowed, and the pending state is still reset afterwards,
        ' so each opened document gets at most one refresh.
        Try
            For iHelpDocs As Integer = 0 To _HELPDOCS.Count - 1
                ' The check uses the cell at index 1, while the comparison below reads the named
                ' column colKeyHelpName.
                If grdKeySearchResults.Rows(_LastDocumentRow).Cells(1).Value Is Nothing Then Continue For
                With _HELPDOCS
                    If .MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                        If grdKeySearchResults.Rows(_LastDocumentRow).Cells("colKeyHelpName").Value.ToString.Trim.ToLower = .Docs(iHelpDocs).MY_ID.Trim.ToLower Then
                            ' The status is looked up once by file name, and every row for the
                            ' same document receives the same text.
                            Dim st As String = DocumentLoaded(_LastDocument)
                            ' Rows are only updated when the status contains "yes" in any case;
                            ' any other answer leaves the grid as it was.
                            If st.ToLower.Contains("yes") Then
                                For iRow As Integer = 0 To grdKeySearchResults.RowCount - 1
                                    If grdKeySearchResults.Rows(iRow).Cells("colKeyHelpName").Value.ToString.Trim.ToLower = .Docs(iHelpDocs).MY_ID.Trim.ToLower Then
                                        ' The first matching row that already shows this status
                                        ' ends the row scan, and later rows are not visited.
                                        If grdKeySearchResults.Rows(iRow).Cells("colKeyHelpLoaded").Value.ToString = st Then Exit For
                                        grdKeySearchResults.Rows(iRow).Cells("colKeyHelpLoaded").Value = (st)
                                        Application.DoEvents()
                                    End If
                                Next
                                ' After the document is found, no other help document is checked.
                                Exit For
                            End If

                        End If
                    End If
                End With
            Next
        Catch ex As Exception
        End Try
        ' Clearing both fields means a later call does nothing until ProcessGridClick records a
        ' new document.
        _LastDocumentRow = -1
        _LastDocument = ""
    End Sub

    Private Sub BackgroundWorker1_DoWork1(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Application.DoEvents()
        ' The worker pauses 1.5 seconds before asking for the refresh.
        Thread.Sleep(1500)
        Dim objDelegate As ChangeFileLoadedStatusSafe = AddressOf ChangeFileLoadedStatus
        ' Invoke runs the refresh on the control's UI thread, because it reads and writes grid
        ' cells that may only be touched from that thread.
        Me.Invoke(objDelegate)
    End Sub
    ''' <summary>
    ''' Parameterless delegate that matches ChangeFileLoadedStatus, so it can be passed to Invoke.
    ''' </summary>
    Delegate Sub ChangeFileLoadedStatusSafe()

    Private Sub DisplayStatusInMainForm(ByVal msg As String)
        _mainForm.DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Fills the document list and restores the key-type checkboxes from saved settings.
    ''' </summary>
    Private Sub PerformStartupChores()
        ClearResultsGrid()
        rtbDocumentDescription.Text = ""
        With _HELPDOCS
            For iHelpDocs As Integer = 0 To .Count - 1
                If .MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                    If DocumentHasKey(.Docs(iHelpDocs).MY_ID) Then
                        ' A document is listed when downloads are allowed, or when downloads are
                        ' off and DocumentLoaded reports exactly "Yes" for its local file name.
                        If (Not (__NO_DOWNLOADS)) Or (__NO_DOWNLOADS And DocumentLoaded(.Docs(iHelpDocs).MY_ID & System.IO.Path.GetExtension(.Docs(iHelpDocs).FileLocation)) = "Yes") Then
                            lstKeySearchDocuments.Items.Add(.Docs(iHelpDocs).ShortDesc)
                        End If
                    End If
                End If
            Next
        End With
        Try
            ' Each setting key is the lowercased checkbox name in section GENERAL, and only the
            ' exact text "True" ticks a box. An exception leaves the remaining boxes in their
            ' designer state.
            qcbKeyModulesTask.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyModulesTask".ToLower, "True") = "True", True, False)
            qcbKeyProgramOption.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyProgramOption".ToLower, "False") = "True", True, False)
            qcbKeyReport.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyReport".ToLower, "True") = "True", True, False)
            qcbKeyUsersec.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyUsersec".ToLower, "False") = "True", True, False)
            qcbKeyMasterfile.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyMasterfile".ToLower, "False") = "True", True, False)
            qcbKeyReportExample.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyReportExample".ToLower, "True") = "True", True, False)
            qcbKeyUnknown.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "qcbKeyUnknown".ToLower, "False") = "True", True, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any tag ID contains DocID as a substring, so "ABC1" also matches a tag
    ''' whose ID is "ABC12".
    ''' </summary>
    Private Function DocumentHasKey(ByVal DocID As String) As Boolean
        Try
            ' The scan runs to Count inclusive; any exception during it falls through to the False
            ' result.
            For Iphtags As Integer = 0 To _HELPPTAG.Count
                If _HELPPTAG.Tags(Iphtags).ID.Contains(DocID) Then
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Only sets the grid's save folder under the user data path and posts two status messages; the
    ''' rows themselves are built by SetupHelpDocsGrid.
    ''' </summary>
    Friend Sub PerformSearch()
        grdKeySearchResults.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        DisplayStatusInMainForm("Validating search parameters ...")

        DisplayStatusInMainForm("Searching ...")
    End Sub

    Friend Sub ClearSearchPanel()
        txtHelpInfoFrom.Clear()
    End Sub

    Friend Sub ClearResultsGrid()
        grdKeySearchResults.ClearGrid()
    End Sub

    Friend Sub ClearAll()
        ClearSearchPanel()
        ClearResultsGrid()
    End Sub

    ''' <summary>
    ''' Shows the short and long description of the help document named in the entered row, and
    ''' blanks the box when nothing matches.
    ''' </summary>
    Private Sub grdSearchResults_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKeySearchResults.CellEnter
        rtbDocumentDescription.Text = ""
        If (e.RowIndex > -1) And (grdKeySearchResults.RowCount > 0) Then
            With _HELPDOCS
                For iHelpDocs As Integer = 0 To .Count - 1
                    If .MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                        If Not (grdKeySearchResults.Rows(e.RowIndex).Cells("colKeyHelpName").Value Is Nothing) Then
                            If (grdKeySearchResults.Rows(e.RowIndex).Cells("colKeyHelpName").Value.ToString.Trim.ToLower = .Docs(iHelpDocs).MY_ID.Trim.ToLower) Then
                                rtbDocumentDescription.Text = .Docs(iHelpDocs).ShortDesc & " --- " & vbNewLine & vbNewLine & .Docs(iHelpDocs).LongDescAll
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        End If


    End Sub

    Private Sub grdKeySearchResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKeySearchResults.CellDoubleClick
        ProcessGridClick(e.RowIndex)
    End Sub
    Private Sub grdkeySearchResults_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdKeySearchResults.KeyDown
        ' Marking Enter as handled stops the grid's own Enter handling, so KeyUp can open the
        ' current row instead.
        If e.KeyData = Keys.Enter Then
            e.Handled = True
        End If
    End Sub
    Private Sub grdkeySearchResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdKeySearchResults.KeyUp
        If e.KeyData = Keys.Enter AndAlso grdKeySearchResults.CurrentRow IsNot Nothing Then
            ProcessGridClick(grdKeySearchResults.CurrentRow.Index)
        End If
    End Sub
    Public Sub ProcessGridClick(ByVal row As Integer)
        ' The static flag keeps its value across calls. Together with IsBusy, it makes a second
        ' open request wait until the previous worker has finished its 1.5 second refresh cycle.
        Static Dim doingmore As Boolean = False
        If (doingmore) Or (BackgroundWorker1.IsBusy) Then
            Exit Sub
        Else
            doingmore = True
        End If
        ' If the old Adobe reader is selected but Adobe was not found, the choice is switched to
        ' the new PDF viewer and the old option is disabled.
        If (_mainForm.tsmOLDAdobeReader.Checked) AndAlso (__Adobe_Found = False) Then
            _mainForm.tsmNewPDFViewer.Checked = True
            _mainForm.tsmNewPDFViewer.Enabled = True
            _mainForm.tsmOLDAdobeReader.Checked = False
            _mainForm.tsmOLDAdobeReader.Enabled = False
        End If
        If Not (row = -1) Then
            With _HELPDOCS
                For iHelpDocs As Integer = 0 To .Count - 1
                    If grdKeySearchResults.Rows(row).Cells(1).Value Is Nothing Then Continue For
                    If .MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                        If grdKeySearchResults.Rows(row).Cells("colKeyHelpName").Value.ToString.Trim.ToLower = .Docs(iHelpDocs).MY_ID.Trim.ToLower Then
                            ' The main form is disabled while the document is fetched and shown,
                            ' and re-enabled right after; ShowSelectedHelpInfo catches its own
                            ' errors.
                            _mainForm.Enabled = False
                            ShowSelectedHelpInfo(.Docs(iHelpDocs), grdKeySearchResults.Rows(row).Cells("colKeyNamedDestination").Value.ToString)
                            ' The name is recorded in the same form that DocumentLoaded is queried
                            ' with elsewhere, so the later refresh asks about the same file.
                            _LastDocument = .Docs(iHelpDocs).MY_ID & System.IO.Path.GetExtension(.Docs(iHelpDocs).FileLocation)
                            _LastDocumentRow = row
                            BackgroundWorker1.RunWorkerAsync()
                            _mainForm.Enabled = True
                            doingmore = False
                            Exit Sub
                        End If
                    End If
                Next
            End With
        End If
        doingmore = False
    End Sub
    ''' <summary>
    ''' Clearing the text fires TextChanged, and each deselection can fire SelectedIndexChanged, so
    ''' a clear normally restarts the search timer.
    ''' </summary>
    Public Sub ClearSearch()
        txtHelpInfoFrom.Text = ""
        For iListItem As Integer = 0 To lstKeySearchDocuments.Items.Count - 1
            lstKeySearchDocuments.SetSelected(iListItem, False)
        Next
    End Sub
    Public Function ReturnDataSetofFilteredDocs(ByVal SearchText As String, ByVal grid As TELTANORGridNET) As DataSet
        'Build a datarow with the records that match the TopicTitle criteria and return to the grid
        Dim RowMarker As Integer
        ' The search text is trimmed and lowercased, but the tag text is compared as stored; an
        ' empty search text matches every tag, because Contains("") is True.
        SearchText = SearchText.Trim.ToLower
        Dim dsNew As DataSet = New DataSet
        Dim dtrNew As DataRow
        Dim dcol As DataColumn
        Dim dtbl As DataTable = New DataTable

        'Construct the datatable here
        dtbl.TableName = "FilteredDocs"
        Try
            'Construct Matching Columns 
            For iColumns As Integer = 0 To grid.Columns.Count - 1
                dcol = New DataColumn
                ' Each table column takes the grid column's DataPropertyName, so the grid columns'
                ' bindings decide which dcolKey* names must exist for the assignments below.
                dcol.ColumnName = grid.Columns(iColumns).DataPropertyName
                Select Case grid.Columns(iColumns).DataPropertyName
                    Case "dcolKeyUpdateDate"
                        ' Only the update date is typed as DateTime; all other columns hold
                        ' strings.
                        dcol.DataType = Type.GetType("System.DateTime")
                    Case Else
                        dcol.DataType = Type.GetType("System.String")
                End Select
                dtbl.Columns.Add(dcol)
            Next
            dtbl.DefaultView.Sort = String.Format("{0} {1}", "dcolKey", "ASC")

            'Build list of documents to search ...
            Dim strDocList As String = "*All*"
            ' With nothing selected, the marker "*All*" keeps every document. Otherwise, each
            ' selected short description adds its first matching document ID in brackets, so two
            ' picks give something like "[A1][B2]".
            If lstKeySearchDocuments.SelectedItems.Count > 0 Then
                strDocList = ""
                For Each strEntry As String In lstKeySearchDocuments.SelectedItems
                    For iHelpDocs As Integer = 0 To _HELPDOCS.Count - 1
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                            If _HELPDOCS.Docs(iHelpDocs).ShortDesc.ToLower = strEntry.ToLower Then
                                strDocList &= "[" & _HELPDOCS.Docs(iHelpDocs).MY_ID & "]"
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If

            'Step Through the _HELPPTAG. This has all the possible values and types of keyvalues ...
            RowMarker = 0
            ' Tags are visited from 0 to Count inclusive; any exception here reaches the outer
            ' Catch, which returns Nothing instead of a partial table.
            For iphtags As Integer = 0 To _HELPPTAG.Count
                ' Brackets make the membership test exact, so ID "A1" does not match a list
                ' holding only "[A10]".
                If (strDocList = "*All*") Or (strDocList.Contains("[" & _HELPPTAG.Tags(iphtags).ID & "]")) Then
                    If MatchKeyType(_HELPPTAG.Tags(iphtags).TagType) Then 'This filters for the tag types
                        If _HELPPTAG.Tags(iphtags).Tag.Contains(SearchText.ToLower) Then
                            With _HELPDOCS
                                For iHelpDocs As Integer = 0 To .Count - 1
                                    ' RowMarker remembers the document that matched the previous
                                    ' tag. When the current tag belongs to the same document, the
                                    ' loop index jumps straight to it, so runs of tags for one
                                    ' document skip the rescan from 0.
                                    If (.MatchLineType(.Docs(RowMarker).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc)) And (.Docs(RowMarker).MY_ID = _HELPPTAG.Tags(iphtags).ID) Then
                                        iHelpDocs = RowMarker 'Optimization happens here ...
                                    End If
                                    If (.MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc)) AndAlso (.Docs(iHelpDocs).MY_ID = _HELPPTAG.Tags(iphtags).ID) Then
                                        RowMarker = iHelpDocs
                                        ' Non-technical documents, whose audience contains "0" or
                                        ' "1", are kept unless technical docs are switched on, and
                                        ' the user must also pass CheckUsersec for the document's
                                        ' security ID.
                                        If (_mainForm.tsmIncludeTechnicalDocs.Checked Or .Docs(iHelpDocs).FileAudienceType.Contains("0") Or .Docs(iHelpDocs).FileAudienceType.Contains("1")) And CheckUsersec("HSD", .Docs(iHelpDocs).Security_ID) Then
                                            If (Not (__NO_DOWNLOADS)) Or (__NO_DOWNLOADS = True And DocumentLoaded(.Docs(iHelpDocs).MY_ID & System.IO.Path.GetExtension(.Docs(iHelpDocs).FileLocation)) = "Yes") Then
                                                dtrNew = dtbl.NewRow
                                                dtrNew("dcolKeyHelpName") = .Docs(iHelpDocs).MY_ID

                                                ' Val turns non-numeric or empty levels into 0.
                                                ' Access is "Yes" when the user's help level is at
                                                ' least that value, so a document with no level is
                                                ' open to any user with a level of 0 or more.
                                                If __GlobalUserHelpAccessLevel >= Val(.Docs(iHelpDocs).User_Doc_SecurityLevel) Then
                                                    dtrNew("dcolKeyHelpAccess") = "Yes"
                                                Else
                                                    dtrNew("dcolKeyHelpAccess") = "No"
                                                End If

                                                Try
                                                    Dim dt As DateTime = DateTime.Parse(GetHelpFileDate(.Docs(iHelpDocs).FileLocation))
                                                    ' Parsing the file date also writes it back into the
                                                    ' shared document list as yyyyMMdd.
                                                    _HELPDOCS.Docs(iHelpDocs).UpdateDate = dt.ToString("yyyyMMdd")
                                                    dtrNew("dcolKeyUpdateDate") = dt
                                                Catch ex As Exception
                                                    ' If the file date cannot be read or parsed, a fixed
                                                    ' fallback date is stored, so the column is never
                                                    ' empty.
                                                    dtrNew("dcolKeyUpdateDate") = DateTime.Parse("01/01/2012")
                                                End Try

                                                dtrNew("dcolKeyHelpLoaded") = DocumentLoaded(.Docs(iHelpDocs).MY_ID & System.IO.Path.GetExtension(.Docs(iHelpDocs).FileLocation))
                                                dtrNew("dcolKeyHelpSize") = DocumentSize(.Docs(iHelpDocs).FileLocation)
                                                dtrNew("dcolKeyHelpDesc") = .Docs(iHelpDocs).ShortDesc
                                                ' The full tag becomes the named destination that
                                                ' ProcessGridClick later passes to the viewer.
                                                dtrNew("dcolKeyNamedDestination") = (_HELPPTAG.Tags(iphtags).FullTag)
                                                ' Only the six known two-letter codes get a readable
                                                ' type; every other code is shown as Unknown.
                                                Select Case _HELPPTAG.Tags(iphtags).TagType
                                                    Case "us"
                                                        dtrNew("dcolKeyType") = "Usersec"
                                                    Case "mf"
                                                        dtrNew("dcolKeyType") = "Masterfile"
                                                    Case "rx"
                                                        dtrNew("dcolKeyType") = "Report Example"
                                                    Case "mt"
                                                        dtrNew("dcolKeyType") = "Module/Function"
                                                    Case "po"
                                                        dtrNew("dcolKeyType") = "Program Option"
                                                    Case "rp"
                                                        dtrNew("dcolKeyType") = "Report"
                                                    Case Else
                                                        dtrNew("dcolKeyType") = "Unknown"
                                                End Select
                                                dtrNew("dcolKey") = _HELPPTAG.Tags(iphtags).Tag.ToLower
                                                dtbl.Rows.Add(dtrNew)
                                            End If
                                        End If
                                        ' A tag produces at most one row, because the first
                                        ' matching document ends the scan whether or not it passed
                                        ' the filters.
                                        Exit For
                                    End If
                                Next
                            End With
                        End If
                    End If
                End If
            Next
            ' AcceptChanges marks the added rows as unchanged before the table is handed to the
            ' grid.
            dtbl.AcceptChanges()

            dsNew.Tables.Add(dtbl)

        Catch ex As Exception
            dsNew = Nothing
        End Try
        Return dsNew
    End Function

    ''' <summary>
    ''' Matching uses Contains, so a tag type holding a code anywhere counts for that box.
    ''' </summary>
    Private Function MatchKeyType(ByVal key As String) As Boolean
        If qcbKeyModulesTask.Checked And key.Contains("mt") Then Return True
        If qcbKeyProgramOption.Checked And key.Contains("po") Then Return True
        If qcbKeyReport.Checked And key.Contains("rp") Then Return True
        If qcbKeyUsersec.Checked And key.Contains("us") Then Return True
        If qcbKeyMasterFile.Checked And key.Contains("mf") Then Return True
        If qcbKeyReportExample.Checked And key.Contains("rx") Then Return True
        ' A type is Unknown only when it is not a substring of "mtporpusmfrx". For example, "zz"
        ' counts as Unknown, while "or" and the empty string do not.
        If qcbKeyUnknown.Checked And "mtporpusmfrx".Contains(key) = False Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Starts True, so the first grid build returns focus to the search box.
    ''' </summary>
    Private _txtfieldhasfocus As Boolean = True
    Private Sub txtHelpInfoFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHelpInfoFrom.TextChanged
        ' Turning the timer off and on restarts its interval, so a search runs only after typing
        ' pauses.
        _txtfieldhasfocus = True
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Set to True by the first SetupHelpDocsGrid run; checkbox and list handlers ignore changes
    ''' until then.
    ''' </summary>
    Private MeInitialized As Boolean = False
    Public Sub SetupHelpDocsGrid()
        ' The control is disabled while the table is rebuilt, which blocks input until the grid is
        ' bound again.
        Me.Enabled = False
        Try
            Dim dst As DataSet = ReturnDataSetofFilteredDocs(txtHelpInfoFrom.Text, grdKeySearchResults)
            With grdKeySearchResults
                .ClearGrid()
                .Visible = False
                Try
                    ' If the search returned Nothing, the binding error is swallowed and the grid
                    ' stays cleared.
                    .DataSource = dst
                    .DataMember = ("FilteredDocs")
                Catch ex As Exception
                End Try
                grdKeySearchResults.Visible = True
            End With
            rtbDocumentDescription.Text = ""
            ' After each rebuild, the description box shows the document for the first row, or
            ' stays blank when there are no rows.
            If (grdKeySearchResults.RowCount > 0) Then
                With _HELPDOCS
                    For iHelpDocs As Integer = 0 To .Count - 1
                        If grdKeySearchResults.Rows(0).Cells("colKeyHelpName").Value Is Nothing Then Continue For
                        If .MatchLineType(.Docs(iHelpDocs).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.doc) Then
                            If grdKeySearchResults.Rows(0).Cells("colKeyHelpName").Value.ToString.Trim.ToLower = .Docs(iHelpDocs).MY_ID.Trim.ToLower Then
                                rtbDocumentDescription.Text = .Docs(iHelpDocs).ShortDesc & " --- " & vbNewLine & vbNewLine & .Docs(iHelpDocs).LongDescAll
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
        End Try
        MeInitialized = True
        Me.Enabled = True
        If _txtfieldhasfocus Then
            _txtfieldhasfocus = False
            ' The caret is put at the end of the typed text, so typing can continue without
            ' replacing it.
            If (txtHelpInfoFrom.Text.Length > 0) Then
                Me.txtHelpInfoFrom.SelectionStart = txtHelpInfoFrom.Text.Length
                Me.txtHelpInfoFrom.Focus()
            End If
            Me.txtHelpInfoFrom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fetches the document through a processing form into the local docs folder, then shows it in
    ''' whichever viewer is selected.
    ''' </summary>
    Private Sub ShowSelectedHelpInfo(ByVal DocInfo As TELTANORSystem.clsDocument, ByVal key As String)
        Try
            Dim dp As New frmDocumentProcessing
            Dim surl As String = "https://"
            ' The https prefix is added only for link type "u"; any other link type passes the
            ' stored directory unchanged.
            If DocInfo.FileLinkType <> "u" Then surl = ""
            dp.ProcessFile(System.IO.Path.GetFileName(DocInfo.FileLocation), TELTANORGlobal.TELTANORPathDataRoot & "\docs\", surl & System.IO.Path.GetDirectoryName(DocInfo.FileLocation), "getdoc", True)
            If Not (dp.Cancelled) Then
                ' Both viewers receive the key as the destination.
                If _mainForm.tsmNewPDFViewer.Checked Then
                    ' The viewer opens the file named MY_ID plus the lowercased extension of
                    ' FileLocation in the local docs folder.
                    LaunchNewPDFViewer(System.IO.Path.GetFileName(DocInfo.MY_ID) & System.IO.Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORGlobal.TELTANORPathDataRoot & "\docs\", key)
                Else
                    _PDFReaderAll.ShowPDFFile(System.IO.Path.GetFileName(DocInfo.MY_ID) & System.IO.Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORGlobal.TELTANORPathDataRoot & "\docs\", key)
                End If
            End If
            dp.Close()
        Catch ex As Exception
            ' A failed download or display is dropped, so the caller always enables the form again.
        End Try
    End Sub

    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbKeyModulesTask.CheckedChanged,
        qcbKeyUsersec.CheckedChanged,
        qcbKeyReport.CheckedChanged,
        qcbKeyProgramOption.CheckedChanged,
        qcbKeyMasterfile.CheckedChanged, qcbKeyReportExample.CheckedChanged, qcbKeyUnknown.CheckedChanged
        ' Before the first grid build, box changes, including those made by startup from saved
        ' settings, do not start a search.
        If MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
    End Sub

    Private Sub lstKeySearchDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKeySearchDocuments.SelectedIndexChanged
        ' The static flag ignores a selection change raised while this handler is still running.
        Static Dim doingmore As Boolean = False
        If doingmore Then Exit Sub
        doingmore = True
        If MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
        doingmore = False

    End Sub

    Private Sub grdKeySearchResults_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdKeySearchResults.MouseUp
        ' HitTest gives -1 outside the rows; indexing Rows(-1) throws, the Catch swallows it, and
        ' the current cell stays as it was.
        Dim iRow As Integer = grdKeySearchResults.HitTest(e.Location.X, e.Location.Y).RowIndex
        Try
            grdKeySearchResults.CurrentCell = grdKeySearchResults.Rows(iRow).Cells(0)
        Catch ex As Exception

        End Try
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mnu As New ContextMenu
            Dim mnuitem As New MenuItem("&View this entry in the manual [F3]")
            AddHandler mnuitem.Click, AddressOf PDFContextMenuHandler
            mnu.MenuItems.Add(mnuitem)
            ' A new menu is built and shown on every right click.
            mnu.Show(grdKeySearchResults, New System.Drawing.Point(e.X, e.Y))
        End If
    End Sub
    Private Sub PDFContextMenuHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' The handler acts only for the one menu item built in MouseUp, matched by its text in any
        ' case.
        If CType(Sender, MenuItem).Text.ToLower = "&View this entry in the manual [F3]".ToLower Then
            Try
                ' If there is no current row, the exception is swallowed and nothing opens.
                ProcessGridClick(grdKeySearchResults.CurrentRow.Index)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub TimerSearch_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerSearch.Tick
        SetupHelpDocsGrid()
        ' Disabling after the rebuild means each timer restart leads to exactly one search.
        TimerSearch.Enabled = False
    End Sub

    Private Sub grdKeySearchResults_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKeySearchResults.CellContentClick

    End Sub
End Class
