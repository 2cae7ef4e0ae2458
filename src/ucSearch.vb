Imports System.IO
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Search panel. Text edits and program list changes restart TimerSearch, whose tick rebuilds the
''' grid from _HELPDOCS.
''' </summary>
Public Class ucSearch
    Dim _MeInitialized As Boolean = False
    Dim _txtfieldhasfocus As Boolean = True

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Dock = DockStyle.Fill
        PerformStartupChores()
        ' This stays False until SetupHelpDocsGrid first completes. Until then, ClearSearch and
        ' program selection changes do not start TimerSearch.
        _MeInitialized = False

    End Sub

    Private Sub DisplayStatusInMainForm(msg As String)
        _mainForm.DisplayStatus(msg)
    End Sub

    Private Sub PerformStartupChores()
        ClearSearch()
        ClearResultsGrid()
        rtbDocumentDescription.Text = ""
    End Sub

    ''' <summary>
    ''' This only sets the grid's save folder and posts status messages; the grid itself is filled
    ''' by SetupHelpDocsGrid.
    ''' </summary>
    Friend Sub PerformSearch()
        grdSearchResults.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        'Do Validation on search criteria before executing
        DisplayStatusInMainForm("Validating search parameters ...")

        DisplayStatusInMainForm("Searching ...")

    End Sub
    Friend Sub ClearSearchPanel()
        txtHelpInfoFrom.Clear()

    End Sub

    Friend Sub ClearResultsGrid()
        grdSearchResults.ClearGrid()
    End Sub

    Friend Sub ClearAll()
        ClearSearchPanel()
        ClearResultsGrid()
    End Sub

    Private Sub grdSearchResults_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearchResults.CellEnter
        rtbDocumentDescription.Text = ""
        ' Cells(1) is the hidden Document ID column. Rows without an ID leave the description box
        ' empty.
        If e.RowIndex > -1 And grdSearchResults.RowCount > 0 Then
            'Locate document record in _HELPDOCS and display the short and long descriptions in rtfDcoumentDescription
            For idx As Integer = 0 To _HELPDOCS.Count - 1 'Loop thru entire row and see if description contains search string 
                If grdSearchResults.Rows(e.RowIndex).Cells(1).Value IsNot Nothing Then
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then
                        If grdSearchResults.Rows(e.RowIndex).Cells(1).Value.ToString.Trim = _HELPDOCS.Docs(idx).MY_ID.Trim Then
                            rtbDocumentDescription.Text = _HELPDOCS.Docs(idx).ShortDesc & " --- " & vbCrLf & vbCrLf & _
                                                    _HELPDOCS.Docs(idx).LongDescAll
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub grdSearchResults_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearchResults.CellDoubleClick
        ProcessGridClick(e.RowIndex)
    End Sub

    Private Sub grdSearchResults_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grdSearchResults.KeyDown
        If e.KeyData = Keys.Enter Then
            ' Swallowing Enter on KeyDown stops the DataGridView from moving to the next row, so
            ' KeyUp opens the row the user was on.
            e.Handled = True
        End If

    End Sub

    Private Sub grdSearchResults_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grdSearchResults.KeyUp
        If e.KeyData = Keys.Enter AndAlso grdSearchResults.CurrentRow IsNot Nothing Then
            ProcessGridClick(grdSearchResults.CurrentRow.Index)
        End If
    End Sub

    Private Sub grdSearchResults_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles grdSearchResults.MouseUp
        Dim row As Integer

        ' HitTest gives -1 outside rows; Rows(-1) then throws and the Catch leaves the current
        ' cell unchanged. Otherwise any mouse button moves the current row under the pointer,
        ' which the menu handler relies on through CurrentRow.
        row = grdSearchResults.HitTest(e.Location.X, e.Location.Y).RowIndex
        '  Try Setting the current cell to the click point for mouse right
        Try
            grdSearchResults.CurrentCell = grdSearchResults.Rows(row).Cells(0)
        Catch ex As Exception

        End Try
        If e.Button = MouseButtons.Right AndAlso row > -1 Then
            Dim ctmnuPDF As New ContextMenu
            Dim mnuItem As MenuItem = New MenuItem("&Open Document [F3]")

            AddHandler mnuItem.Click, AddressOf PDFContextMenuHandler
            ctmnuPDF.MenuItems.Add(mnuItem)
            ' Favorites are matched by short description against the favorites menu text, so the
            ' menu offers either Add or Remove, never both.
            If Not HaveFavorite(grdSearchResults.Rows(row).Cells("colHelpDesc").Value.ToString) Then
                mnuItem = New MenuItem("&Add To Favorites")
                AddHandler mnuItem.Click, AddressOf PDFContextMenuHandler
                ctmnuPDF.MenuItems.Add(mnuItem)
            End If
            'cant remove item if nothing in favorites
            If HaveFavorite(grdSearchResults.Rows(row).Cells("colHelpDesc").Value.ToString) Then
                mnuItem = New MenuItem("&Remove From Favorites")
                AddHandler mnuItem.Click, AddressOf PDFContextMenuHandler
                ctmnuPDF.MenuItems.Add(mnuItem)
            End If
            'Add handler to respond
            ctmnuPDF.Show(grdSearchResults, New Point(e.X, e.Y))
        End If
    End Sub

    Private Function HaveFavorite(docname As String) As Boolean
        'checked to see if document is already a favorite
        For cnt = 0 To _mainForm.mnuFavoriteDocs.DropDownItems.Count - 1
            ' Exact, case-sensitive comparison with each favorites menu entry's text.
            If docname = _mainForm.mnuFavoriteDocs.DropDownItems(cnt).Text Then Return True
        Next
        Return False
    End Function

    Private Sub PDFContextMenuHandler(ByVal Sender As Object, ByVal e As EventArgs)
        'Code is handled here ...
        Dim menuItem As MenuItem = CType(Sender, MenuItem)

        ' These strings must keep the "&" mnemonic and "[F3]" exactly as in the menu item text,
        ' since the text is the only key.
        Select Case menuItem.Text.ToLower
            Case "&Open Document [F3]".ToLower
                Try
                    ProcessGridClick(grdSearchResults.CurrentRow.Index)
                Catch ex As Exception
                    'ignore if not detected
                End Try
                Exit Select
            Case "&Add To Favorites".ToLower, "&Remove From Favorites".ToLower
                If grdSearchResults.CurrentRow.Index <> -1 Then
                    For idx As Integer = 0 To _HELPDOCS.Count - 1 'Loop thru entire row and see if description contains search string 
                        'process last out first
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then
                            ' Favorites change only for rows showing access "Yes"; on other rows
                            ' the menu choice does nothing.
                            If grdSearchResults.Rows(grdSearchResults.CurrentRow.Index).Cells(1).Value.ToString.Trim.ToLower = _HELPDOCS.Docs(idx).MY_ID.Trim.ToLower AndAlso grdSearchResults.Rows(grdSearchResults.CurrentRow.Index).Cells("colHelpAccess").Value.ToString = "Yes" Then
                                If menuItem.Text.ToLower = "&Add To Favorites".ToLower Then
                                    _mainForm.ProcessDocFavorites(_HELPDOCS.Docs(idx), FavoriteProcessing.add)
                                End If
                                If menuItem.Text.ToLower = "&Remove From Favorites".ToLower Then
                                    _mainForm.ProcessDocFavorites(_HELPDOCS.Docs(idx), FavoriteProcessing.remove)
                                End If
                                Exit For
                            End If
                        End If
                    Next
                End If
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet "FilteredDocs" of Documents rows that pass the text, audience,
    ''' security, download and program filters. The grid supplies only the column layout.
    ''' </summary>
    Public Function ReturnDataSetofFilteredDocs(SearchText As String, ByVal grid As TELTANORGridNET) As DataSet
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim dt As DataTable
        Dim z As Integer, i As Integer
        Dim line As String
        Dim strProgramID As String
        Dim userHelpRank As Double

        SearchText = SearchText.Trim.ToLower
        ReturnDataSetofFilteredDocs = New DataSet()

        'Create your datatable 
        dt = New DataTable
        dt.TableName = "FilteredDocs"

        'This is a bit of cheat. grid is the default grid with the columns.
        'Instead of repeatedly adding columns to datatable, its quicker to copy
        'columns from another similar grid. Once it has columns, the grid is reset
        'and used for display.
        Try
            ' Column names are the grid columns' DataPropertyName values, so the "dcol..." names
            ' written below must match the designer. A renamed DataPropertyName makes every row
            ' fill throw, and the per-row Catch then silently drops each document.
            For z = 0 To grid.Columns.Count - 1
                'Create Datacolumn and rows to store your filtered datatable

                dc = New DataColumn()
                'Set up columns for datatable
                dc.ColumnName = grid.Columns(z).DataPropertyName
                line = grid.Columns(z).DataPropertyName
                'special date handling
                Select Case line
                    Case "dcolHelpUpdateDate"
                        ' The update date is typed DateTime so the descending sort in
                        ' SetupHelpDocsGrid is chronological rather than by text.
                        dc.DataType = Type.GetType("System.DateTime")
                        Exit Select
                    Case Else
                        dc.DataType = Type.GetType("System.String")
                End Select
                dt.Columns.Add(dc)
            Next
            ' This order only holds until SetupHelpDocsGrid re-sorts by update date when rows
            ' exist.
            dt.DefaultView.Sort = String.Format("{0} {1}", "dcolHelpDesc", "ASC")

            '  Will take the listbox and turn it into a string
            strProgramID = "*All*"

            If lstSearchPrograms.SelectedItems.Count > 0 Then
                'build string of selected programs
                strProgramID = ""
                For Each progstr As String In lstSearchPrograms.SelectedItems
                    For i = 0 To _HELPDOCS.Count - 1
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.docprocProgramIDs) Then
                            'build strings with ids
                            If _HELPDOCS.Docs(i).ShortDesc.ToLower = progstr.ToLower Then
                                ' Program IDs are appended in brackets, e.g. "12" and "3" give
                                ' "[12][3]", and the document test below checks bracketed link IDs
                                ' with Contains on this joined string. If no selected name matches a
                                ' program row, the string stays empty rather than "*All*", so the
                                ' program filter still applies.
                                strProgramID &= "[" & _HELPDOCS.Docs(i).MY_ID & "]"
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            Dim userDocSecurityLevel As String

            For i = 0 To _HELPDOCS.Count - 1
                Try
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then
                        line = _HELPDOCS.Docs(i).ShortDesc & _HELPDOCS.Docs(i).LongDescAll
                        ' And and Or do not short-circuit, so DocumentLoaded and every other test
                        ' run for each Documents row. An exception in any of them lands in the
                        ' per-row Catch and drops only that document. An empty search text matches
                        ' every description. With __NO_DOWNLOADS set, only documents already on
                        ' disk are listed.
                        If (line.Length = 0 Or line.ToLower.Contains(SearchText.ToLower)) _
                            And (_mainForm.tsmIncludeTechnicalDocs.Checked Or _HELPDOCS.Docs(i).FileAudienceType.Contains("0") Or _
                                        _HELPDOCS.Docs(i).FileAudienceType.Contains("1")) _
                            And CheckUsersec("HSD", _HELPDOCS.Docs(i).Security_ID) AndAlso (Not __NO_DOWNLOADS _
                            Or (DocumentLoaded(_HELPDOCS.Docs(i).MY_ID & Path.GetExtension(_HELPDOCS.Docs(i).FileLocation)) = "Yes" And __NO_DOWNLOADS)) Then
                            'Date check on documents if no date then default will show no attachement date.
                            Dim dt1 As Date
                            Dim matchDoc As Boolean = True
                            'at this point if we dont have a string of programIDs to check and match - include this list is from above
                            'If we do have a list of programs to match - check to see if document id appears anywhere in the string
                            'If not skip this document as we do not include it
                            If strProgramID <> "*All*" Then
                                matchDoc = False
                                ' A DocumentProgramLink row ties a program to a document: its
                                ' Link_ID is the document's MY_ID and its own MY_ID is the
                                ' program's. The loop stops at the first link whose program is
                                ' selected.
                                For x = 0 To _HELPDOCS.Count - 1
                                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(x).Line_Type, clsDocumentProcessing.DocLineType.docprocDocumentProgramLink) Then
                                        If _HELPDOCS.Docs(x).Link_ID = _HELPDOCS.Docs(i).MY_ID Then
                                            'does it match anywhere in the string?
                                            matchDoc = strProgramID.Contains("[" & _HELPDOCS.Docs(x).MY_ID & "]")
                                            If matchDoc = True Then Exit For
                                        End If
                                    End If
                                Next
                            Else
                                'we have * all * so - add matchDoc true and include the document
                                matchDoc = True
                            End If

                            If matchDoc = True Then
                                'moved from above
                                Try
                                    dr = dt.NewRow()
                                    dr("dcolHelpName") = _HELPDOCS.Docs(i).MY_ID

                                    ' Retrieves information and fills dataset above, then retrieves datarows and assigns to grid
                                    userHelpRank = __GlobalUserHelpAccessLevel
                                    userDocSecurityLevel = _HELPDOCS.Docs(i).User_Doc_SecurityLevel
                                    ' Val reads only a leading number, so "3abc" counts as 3 and a
                                    ' non-numeric level counts as 0, which any rank of zero or
                                    ' more passes.
                                    If userHelpRank >= Val(userDocSecurityLevel) Then
                                        dr("dcolHelpAccess") = "Yes"
                                    Else
                                        dr("dcolHelpAccess") = "No"
                                    End If
                                    Try
                                        dt1 = Date.Parse(GetHelpFileDate(_HELPDOCS.Docs(i).FileLocation))
                                        ' This also writes back to the shared document record, as
                                        ' eight digits year first, so text order equals date
                                        ' order.
                                        _HELPDOCS.Docs(i).UpdateDate = dt1.ToString("yyyyMMdd") 'Helper format to set to yyyymmdd - makes sorting easier
                                        dr("dcolHelpUpdateDate") = dt1
                                    Catch ex As Exception
                                        ' A missing or unreadable file date falls back to this
                                        ' fixed date. Day and month are both 01, so culture order
                                        ' does not matter.
                                        dr("dcolHelpUpdateDate") = Date.Parse("01/01/2012")
                                    End Try

                                    dr("dcolHelpLoaded") = DocumentLoaded(_HELPDOCS.Docs(i).MY_ID & Path.GetExtension(_HELPDOCS.Docs(i).FileLocation))
                                    dr("dcolHelpSize") = DocumentSize(_HELPDOCS.Docs(i).FileLocation)
                                    dr("dcolHelpDesc") = _HELPDOCS.Docs(i).ShortDesc
                                    dt.Rows.Add(dr)
                                Catch ex As Exception

                                End Try

                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next i

            dt.AcceptChanges()
            'Add datatable to your dataset
            ReturnDataSetofFilteredDocs.Tables.Add(dt)

        Catch
            ' Any failure outside the per-row Try returns Nothing. SetupHelpDocsGrid binds it
            ' inside its own Try after clearing the grid, so the grid is left empty.
            ReturnDataSetofFilteredDocs = Nothing
        End Try
    End Function

    Public Sub ClearSearch()
        'This prevents the event from firing every time an individual program is clicked in list
        Static ProcessingClearSearch As Boolean = False

        Dim ProgramListhelp As String
        Dim idxProgramsIDs As Integer
        Dim idxProgramListIDs As Integer

        If ProcessingClearSearch Then
            Exit Sub
        End If
        ProcessingClearSearch = True

        txtHelpInfoFrom.Text = ""
        lstSearchPrograms.Items.Clear()

        '   Store a string of all of the ID's of the programs that have lists currently
        ProgramListhelp = ""
        For idxProgramsIDs = 0 To _HELPDOCS.Count - 1
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idxProgramsIDs).Line_Type, clsDocumentProcessing.DocLineType.docprocProgramIDs) Then
                'Check a row for a list matching the program ID in question
                For idxProgramListIDs = 0 To _HELPDOCS.Count - 1 'Loop thru entire row and see if description contains search string 
                    'process last out first
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idxProgramListIDs).Line_Type, clsDocumentProcessing.DocLineType.docprocDocumentProgramLink) Then
                        ' Only programs with at least one link row are listed, each once. Repeats
                        ' are detected with Contains on the joined, bracketed ID string.
                        If _HELPDOCS.Docs(idxProgramsIDs).MY_ID = _HELPDOCS.Docs(idxProgramListIDs).MY_ID And Not ProgramListhelp.Contains("[" & _HELPDOCS.Docs(idxProgramListIDs).MY_ID & "]") Then
                            ' List items are program short descriptions.
                            ' ReturnDataSetofFilteredDocs maps them back to IDs
                            ' case-insensitively, ShowProgram case-sensitively.
                            lstSearchPrograms.Items.Add(_HELPDOCS.Docs(idxProgramsIDs).ShortDesc)
                            ProgramListhelp = ProgramListhelp & "[" & _HELPDOCS.Docs(idxProgramListIDs).MY_ID & "]"
                        End If
                    End If
                Next
            End If
        Next

        ' As with initialize, skipping createing my static variables as this helps me avoid executing this routine erratically
        If _MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If

        ProcessingClearSearch = False

    End Sub


    Public Sub ShowProgram(ProgramID As String)
        Dim idx As Integer
        WriteLog("ucsearch-Showprogram programID>" & ProgramID)
        Try
            ' Each SetSelected raises SelectedIndexChanged, which restarts TimerSearch once the
            ' grid has been filled, so the new program filter is applied after the timer delay.
            If lstSearchPrograms.SelectedItems.Count > 0 Then
                For idx = 0 To lstSearchPrograms.Items.Count - 1
                    lstSearchPrograms.SetSelected(idx, False)
                Next
            End If
            ' A blank ID leaves every program unselected, which the filter treats as all programs.
            If ProgramID.Trim.Length > 0 Then
                For idx = 0 To _HELPDOCS.Count - 1
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocProgramIDs) Then
                        If _HELPDOCS.Docs(idx).MY_ID = ProgramID Then
                            For idxP = 0 To lstSearchPrograms.Items.Count - 1
                                If _HELPDOCS.Docs(idx).ShortDesc = lstSearchPrograms.Items(idxP).ToString Then
                                    lstSearchPrograms.SetSelected(idxP, True)
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub


    Private Sub txtHelpInfoFrom_TextChanged(sender As Object, e As EventArgs) Handles txtHelpInfoFrom.TextChanged
        ' This marks that focus should return to the search box after the rebuild.
        _txtfieldhasfocus = True
        ' Disabling then enabling restarts the 1500 ms countdown, so the search runs once, 1.5
        ' seconds after the last keystroke.
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True
    End Sub

    Public Sub SetupHelpDocsGrid()
        Dim ds As DataSet

        ds = ReturnDataSetofFilteredDocs(txtHelpInfoFrom.Text, grdSearchResults)
        ' The control is disabled and the grid hidden while rebinding, so user input cannot reach
        ' the grid mid-bind.
        Me.Enabled = False
        With grdSearchResults
            .ClearGrid()
            .Visible = False
            ' This causes program to blow out with errors.
            Try
                .DataSource = ds
                .DataMember = "FilteredDocs"
            Catch ex As Exception

            End Try
            .Visible = True
        End With
        rtbDocumentDescription.Text = ""

        ' show the description of the first document in the grid
        If grdSearchResults.RowCount > 0 Then
            ' This shows the first row's description, matched on the hidden Document ID column.
            For idx = 0 To _HELPDOCS.Count - 1 'Loop thru entire row and see if description contains search string 
                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then
                    'process last out first
                    If grdSearchResults.Rows(0).Cells(1).Value.ToString.Trim = _HELPDOCS.Docs(idx).MY_ID.Trim Then
                        rtbDocumentDescription.Text = _HELPDOCS.Docs(idx).ShortDesc & " --- " & vbCrLf & vbCrLf & _
                            _HELPDOCS.Docs(idx).LongDescAll
                        Exit For
                    End If
                End If
            Next

        End If
        If grdSearchResults.RowCount > 0 Then
            If grdSearchResults.Rows(0).Cells(1).Value IsNot Nothing Then
                ' Newest documents are shown first.
                grdSearchResults.Sort(grdSearchResults.Columns("colHelpUpdateDate"), System.ComponentModel.ListSortDirection.Descending)
            End If
        End If


        ' From here on, ClearSearch and program selection restart TimerSearch.
        _MeInitialized = True

        Me.Enabled = True
        ' Focus returns to the search box only after a typing-triggered search or the first fill,
        ' since the flag starts True. The caret is moved to the end so typing continues after the
        ' existing text.
        If _txtfieldhasfocus Then
            _txtfieldhasfocus = False ' Set state after I set the focus (To avoid an undo of the focus removal from online check routine
            If txtHelpInfoFrom.Text.Length > 0 Then
                txtHelpInfoFrom.SelectionStart = txtHelpInfoFrom.Text.Length
                txtHelpInfoFrom.Focus()
            End If
            txtHelpInfoFrom.Focus()
        End If
    End Sub

    Public Sub ShowFavoriteDoc(docname As String)
        'use simply to display favorite document
        For idx = 0 To grdSearchResults.RowCount - 1
            ' This opens the first row whose description matches, and does nothing if the document
            ' is not in the current filtered grid.
            If grdSearchResults.Rows(idx).Cells("colHelpDesc").Value.ToString = docname Then
                ProcessGridClick(idx)
                Exit For
            End If
        Next
    End Sub

    Public Sub MarkFavorites()
        ' process all favorites documents by marking in grid with green
        For Each drData As KeyValuePair(Of String, String) In _FavoriteDocsList
            For idx = 0 To grdSearchResults.RowCount - 1
                ' Favorite values are short descriptions; only the first grid row with that
                ' description is colored.
                If grdSearchResults.Rows(idx).Cells("colHelpDesc").Value.ToString = drData.Value Then
                    grdSearchResults.ChangeARowsBackColor(idx, Color.LightGreen)
                    Exit For
                End If
            Next
        Next
    End Sub

    Public Sub ProcessGridClick(row As Integer)
        'This prevents the event from firing every time an individual program is clicked in list
        Static IsProcessing As Boolean = False

        ' Static in an instance method is kept per control. Every Exit Sub below clears the flag
        ' first; a new return path that skips this leaves the grid unable to open any document.
        If IsProcessing Then
            Exit Sub
        End If
        IsProcessing = True
        '-------------------------------------
        ' If document has not been downloaded yet - downloand and display it
        ' Else - if document is already downloaded and exists, just show it.
        If _mainForm.tsmOLDAdobeReader.Checked Then
            ' If the old reader is chosen but Adobe was not found, this switches to the new viewer
            ' and locks the old option off.
            If __Adobe_Found = False Then
                _mainForm.tsmNewPDFViewer.Checked = True
                _mainForm.tsmNewPDFViewer.Enabled = True
                _mainForm.tsmOLDAdobeReader.Checked = False
                _mainForm.tsmOLDAdobeReader.Enabled = False
            End If
        End If
        If row <> -1 Then
            For idx = 0 To _HELPDOCS.Count - 1
                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then

                    ' Cells(1) is the hidden Document ID column. Cells is indexed by position in
                    ' the Columns collection, not display order, so user column reordering does
                    ' not move it. Here the match is case-insensitive; CellEnter and
                    ' SetupHelpDocsGrid compare case-sensitively.
                    If grdSearchResults.Rows(row).Cells(1).Value.ToString.Trim.ToLower = _HELPDOCS.Docs(idx).MY_ID.Trim.ToLower Then
                        If grdSearchResults.Rows(row).Cells("colHelpAccess").Value.ToString = "Yes" Then
                            ' The main form is disabled while the file is fetched and shown, so no
                            ' other action starts in between.
                            _mainForm.Enabled = False
                            ShowSelectedHelpInfo(_HELPDOCS.Docs(idx), True)
                            _mainForm.Enabled = True
                            ' This refreshes the Already loaded cell, since the call above may
                            ' have just downloaded the file.
                            grdSearchResults.Rows(row).Cells("colHelpLoaded").Value = DocumentLoaded(_HELPDOCS.Docs(idx).MY_ID & Path.GetExtension(_HELPDOCS.Docs(idx).FileLocation))
                            IsProcessing = False
                            Exit Sub
                        Else
                            MsgBox("No access to this document", MsgBoxStyle.Exclamation, "Open Document")
                            IsProcessing = False
                            Exit Sub
                        End If
                    End If
                End If
            Next
        End If

        IsProcessing = False
    End Sub

    ''' <summary>
    ''' Downloads the document through frmDocumentProcessing into the data root's docs folder and,
    ''' when OpenDoc is True, opens it in the viewer chosen on the main form.
    ''' </summary>
    Private Sub ShowSelectedHelpInfo(DocInfo As clsDocument, Optional OpenDoc As Boolean = True)

        ' Got into an error loop where document was not found to be downloaded and it couldnt
        ' Or wouldnt show the PDF document because it was still open in windows. Work around to process
        ' Apart from the windows version of the infoform then just make call to display PDF. It is otherwise 
        ' working ok - need to go back at some point to see if the Inforform needs a system file turned or changed.
        Try
            Dim pform As New frmDocumentProcessing
            Dim prefix As String = "https://"

            If DocInfo.FileLinkType <> "u" Then prefix = ""
            pform.ProcessFile(Path.GetFileName(DocInfo.FileLocation), TELTANORGlobal.TELTANORPathDataRoot & "\docs\", prefix & Path.GetDirectoryName(DocInfo.FileLocation), "getdoc", True)

            ' Nothing is opened when the download dialog reports Cancelled.
            If pform.Cancelled = False Then
                If OpenDoc Then
                    If _mainForm.tsmNewPDFViewer.Checked Then
                        ' The local copy is named MY_ID plus the lowercased extension of FileLocation,
                        ' under the data root's docs folder.
                        LaunchNewPDFViewer(Path.GetFileName(DocInfo.MY_ID) & Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORGlobal.TELTANORPathDataRoot & "\docs\", "")
                    Else
                        _PDFReaderAll.ShowPDFFile(Path.GetFileName(DocInfo.MY_ID) & Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORGlobal.TELTANORPathDataRoot & "\docs\", "")
                    End If
                End If
            End If
            pform.Close()
        Catch ex As Exception
            ' A failed download or display is dropped, so the caller always enables the form again.
        End Try
    End Sub

    Public Sub LoadAllDocuments()
        'This is a special call to download all documents in order to increase chances of break
        'This prevents the event from firing every time an individual program is clicked in list
        Static IsProcessing As Boolean = False

        If IsProcessing Then
            Exit Sub
        End If
        IsProcessing = True

        _mainForm.Enabled = False
        If MsgBox("Special option to Download all documents.  This will take time a long time.  Do you want to continue?", MsgBoxStyle.YesNo, "Download Documents") = MsgBoxResult.Yes Then
            ' This downloads every Documents row regardless of the search filters or the Access
            ' column, with OpenDoc False so nothing is displayed.
            For idx = 0 To _HELPDOCS.Count - 1
                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(idx).Line_Type, clsDocumentProcessing.DocLineType.docprocDocuments) Then
                    ShowSelectedHelpInfo(_HELPDOCS.Docs(idx), False)
                End If
            Next
            MsgBox("Done loading all documents.", MsgBoxStyle.Information, "Download Documents")
        End If
        ' Rebuilding the grid refreshes the Already loaded column after the downloads.
        SetupHelpDocsGrid()
        IsProcessing = False
        _mainForm.Enabled = True
    End Sub

    Private Sub lstSearchPrograms_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSearchPrograms.SelectedIndexChanged
        'This prevents the event from firing every time an individual program is clicked in list
        Static IsProcessing As Boolean = False

        If IsProcessing Then
            Exit Sub
        End If
        IsProcessing = True

        If _MeInitialized Then
            ' MultiSimple raises this on every click. Restarting the timer folds several clicks
            ' within 1.5 seconds into one search.
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If

        IsProcessing = False
    End Sub

    Private Sub TimerSearch_Tick(sender As Object, e As EventArgs) Handles TimerSearch.Tick
        SetupHelpDocsGrid()
        ' Stopping here makes each restart produce a single search.
        TimerSearch.Enabled = False
    End Sub

End Class
