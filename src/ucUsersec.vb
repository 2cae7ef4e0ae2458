' Lists usersec entries in a grid, taken either from the session dictionary _dicUSERSEC or from
' the usersec lines in the shared _HELPDOCS collection, and narrows them to the programs picked in
' a list box. The search text, program selection, radio buttons and filter box do not rebuild the
' grid themselves: each change restarts TimerSearch, and its tick calls SetupUsersecGrid.
' SetupUsersecGrid gets a DataSet from ReturnDataSetofFilteredDocs, binds it, applies column
' visibility, shows help text for the first row and highlights rows that match the search text.
' ClearSearch fills the program list with short descriptions, which ShowUsersec and the filter map
' back to program IDs. MeInitialized stays False until the first grid build, so some handlers skip
' the timer restart until then.
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.QSSCUSTM
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures

Public Class ucUsersec
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stays False until SetupUsersecGrid finishes once. Until then ClearSearch, CheckedChanged and
    ''' the program list handler do not restart the timer.
    ''' </summary>
    Private MeInitialized As Boolean = False
    ''' <summary>
    ''' Set by TextChanged and cleared by SetupUsersecGrid, which then hands focus back to the
    ''' search box, because the rebuild disables the whole control. It starts True, so the first
    ''' rebuild also focuses the box.
    ''' </summary>
    Private _txtfieldhasfocus As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

        ' Runs while MeInitialized is still False, so the ClearSearch inside fills the program
        ' list without starting the timer.
        PerformStartupChores()

        ' Keeps the flag False after construction; only SetupUsersecGrid ever sets it True.
        MeInitialized = False
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Forwards the message to the main form through the shared _mainForm reference.
    ''' </summary>
    Private Sub DisplayStatusInMainForm(ByVal msg As String)
        '-------------------------------------------------------------------
        ' Purpose: Display status in main form
        '-------------------------------------------------------------------
        _mainForm.DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Resets the grid, the help text box and the search panel, and rebuilds the program list
    ''' through ClearSearch.
    ''' </summary>
    Private Sub PerformStartupChores()
        ' Just set up the datagrid
        ClearResultsGrid()
        rtbUsersecDescription.Text = ""
        ClearSearch()
    End Sub


    ''' <summary>
    ''' Points the grid's save location at a temp folder under the user data path and posts two
    ''' status messages; the grid rows come from SetupUsersecGrid on the timer tick.
    ''' </summary>
    Friend Sub PerformSearch()
        ' The path ends in a backslash, so a file name can be appended to it directly.
        dgvUserSec.FileSaveLocation = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        DisplayStatusInMainForm("Validating search parameters ...")
        DisplayStatusInMainForm("Searching ...")
    End Sub


    Friend Sub ClearSearchPanel()
        '-------------------------------------------------------------------
        ' Purpose: Clear the search parameters panel
        '-------------------------------------------------------------------
        txtUsersecSearch.Clear()
    End Sub

    Friend Sub ClearResultsGrid()
        '-------------------------------------------------------------------
        ' Purpose: Clear the results grid
        '-------------------------------------------------------------------
        dgvUserSec.ClearGrid()
    End Sub

    ''' <summary>
    ''' Clears the search text box first and then empties the grid.
    ''' </summary>
    Friend Sub ClearAll()
        '-------------------------------------------------------------------
        ' Purpose: Clear the search panel and the results grid
        '-------------------------------------------------------------------
        ClearSearchPanel()
        ClearResultsGrid()
    End Sub

    ''' <summary>
    ''' Shows the help text for the row being entered. The match is the first UsersecHelp document
    ''' whose MY_ID equals the row's colUsersecID, with both sides trimmed and lowercased.
    ''' </summary>
    Private Sub dgvUserSec_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUserSec.CellEnter
        '-------------------------------------------------------------------
        ' Purpose: Use the code below to select & display related data
        '-------------------------------------------------------------------
        rtbUsersecDescription.Text = ""
        ' RowIndex is -1 for header cells. Both conditions are evaluated, because VB's And does
        ' not short-circuit.
        If e.RowIndex > -1 And dgvUserSec.RowCount > 0 Then


            If dgvUserSec.Rows(e.RowIndex).Cells("colUsersecID").Value IsNot Nothing Then

                For Dindex = 0 To _HELPDOCS.Count - 1
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.UsersecHelp) Then
                        If dgvUserSec.Rows(e.RowIndex).Cells("colUsersecID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(Dindex).MY_ID.Trim.ToLower Then
                            ' The text is ShortDesc, then " --- ", two line breaks and
                            ' LongDescAll. For example, "Print" with a long text X gives "Print
                            ' --- ", a blank line, and then X.
                            rtbUsersecDescription.Text = _HELPDOCS.Docs(Dindex).ShortDesc & " --- " & ControlChars.NewLine + ControlChars.NewLine & _HELPDOCS.Docs(Dindex).LongDescAll
                            ' The first matching help document wins; any later ones are ignored.
                            Exit Sub
                        End If
                    End If
                Next

            End If


        End If


    End Sub

    ''' <summary>
    ''' Selects the program with the given ID in the list, then processes the grid row with the
    ''' given usersec ID. Either argument may be blank to skip its step. Any exception is swallowed
    ''' and ends the method quietly.
    ''' </summary>
    Sub ShowUsersec(ByVal UsersecID As String, ByVal ProgramID As String)


        Try
            If ProgramID.Trim.Length > 0 Then
                ' Clears the current selection so that only the target program ends up selected.
                ' Once MeInitialized is True, each SetSelected can raise SelectedIndexChanged and
                ' restart the timer.
                If lstUsersecSearchPrograms.SelectedItems.Count > 0 Then
                    For n As Integer = 0 To lstUsersecSearchPrograms.Items.Count - 1
                        lstUsersecSearchPrograms.SetSelected(n, False)
                    Next
                End If
                For Dindex = 0 To _HELPDOCS.Count - 1

                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.Program) Then

                        ' This compare is exact and case-sensitive, unlike the trimmed, lowercased
                        ' usersec ID compares elsewhere.
                        If _HELPDOCS.Docs(Dindex).MY_ID = ProgramID Then

                            For z = 0 To lstUsersecSearchPrograms.Items.Count - 1

                                ' The list holds short descriptions rather than IDs, so the
                                ' program document's ShortDesc is what locates the list item.
                                If _HELPDOCS.Docs(Dindex).ShortDesc = lstUsersecSearchPrograms.Items(z).ToString Then
                                    lstUsersecSearchPrograms.SetSelected(z, True)
                                    ' Once the item is selected, control jumps past the rest of
                                    ' the document loop straight to the usersec step.
                                    GoTo BACK2
                                End If
                            Next


                            ' If the program document exists but no list item carries its
                            ' description, the search of further documents stops here.
                            Exit For
                        End If
                    End If
                Next
            End If
BACK2:
            ' Looks up the usersec among the rows the grid currently holds. A row whose ID cell is
            ' Nothing throws here, and the catch below ends the method.
            If UsersecID.Trim.Length > 0 Then
                For i = 0 To dgvUserSec.RowCount - 1
                    If dgvUserSec.Rows(i).Cells("colUsersecID").Value.ToString.Trim.ToLower = UsersecID.Trim.ToLower Then
                        ProcessGridClick(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Checks whether the row's usersec has a UsersecHelp document and, on the first match, toggles
    ''' the main form's Enabled off and on.
    ''' </summary>
    Sub ProcessGridClick(ByVal row As Integer)

        ' A Static local keeps its value between calls on this instance. It blocks nested calls
        ' while one is still running.
        Static _processingclick As Boolean = False

        If _processingclick Then Exit Sub

        _processingclick = True

        ' -1 means no row. The guard flag is cleared on every way out, since a flag left set would
        ' block all later calls.
        If row = -1 Then
            _processingclick = False
            Exit Sub
        End If

        For Dindex = 0 To _HELPDOCS.Count - 1

            ' The second cell, taken by position, must hold a value before the ID column, taken by
            ' name, is read and compared.
            If dgvUserSec.Rows(row).Cells.Item(1).Value IsNot Nothing Then

                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.UsersecHelp) Then
                    ' The IDs are trimmed and lowercased on both sides before they are compared.
                    If dgvUserSec.Rows(row).Cells("colUsersecID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(Dindex).MY_ID.Trim.ToLower And _HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.UsersecHelp) Then
                        _mainForm.Enabled = False
                        _mainForm.Enabled = True
                        ' Cleared before the early exit, for the same reason as the -1 case above.
                        _processingclick = False
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' No help document matched; the flag is cleared so later calls can run.
        _processingclick = False

    End Sub


    Sub ClearSearch()
        ' Refresh the program list box in case there are names that match.
        txtUsersecSearch.Text = ""
        ' Rebuilds the list from scratch. For each Program document, every document is scanned for
        ' ProgramUsersec lines with the same MY_ID, so the work grows with the square of
        ' _HELPDOCS.Count.
        lstUsersecSearchPrograms.Items.Clear()
        Dim progids As String = ""
        For i = 0 To _HELPDOCS.Count - 1
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.Program) Then
                For z = 0 To _HELPDOCS.Count - 1
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(z).Line_Type, clsDocumentProcessing.DocLineType.ProgramUsersec) Then
                        ' The list holds only programs with at least one ProgramUsersec line.
                        ' progids collects IDs already listed, each in brackets, so a program is
                        ' added once. Items
                        ' are short descriptions, which other methods map back to IDs by
                        ' ShortDesc.
                        If _HELPDOCS.Docs(i).MY_ID = _HELPDOCS.Docs(z).MY_ID And progids.Contains("[" & _HELPDOCS.Docs(z).MY_ID & "]") = False Then
                            lstUsersecSearchPrograms.Items.Add(_HELPDOCS.Docs(i).ShortDesc)
                            ' The brackets keep partial matches out. With "[P10]" already stored,
                            ' the ID P1 is still added, because "[P1]" is not found inside
                            ' "[P10]".
                            progids = progids + "[" & _HELPDOCS.Docs(z).MY_ID & "]"
                        End If
                    End If
                Next
            End If
        Next

        ' The Static flag is set and cleared inside the same block, so it only stops a nested
        ' ClearSearch from restarting the timer while this one does.
        Static _endsrch As Boolean = False
        If _endsrch = False Then

            _endsrch = True
            If MeInitialized Then
                ' Turning the timer off and back on restarts its interval, so quick changes in a
                ' row lead to a single rebuild on the next tick.
                TimerSearch.Enabled = False
                TimerSearch.Enabled = True
            End If

            _endsrch = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a DataSet holding one table, "FilteredDocs", with one string column per grid column,
    ''' named by each column's DataPropertyName. Each mode runs inside its own catch, so rows added
    ''' before an error are kept. An error outside those blocks returns Nothing instead of a
    ''' DataSet.
    ''' </summary>
    Function ReturnDataSetofFilteredDocs(ByVal SearchText As String, ByVal grid As TELTANORGridNET) As DataSet

        ' True when the row's program passes the program selection. It is reset for each candidate
        ' row.
        Dim columnsearch As Boolean = True

        SearchText = SearchText.Trim.ToLower

        Dim useraccountdatarow As DataRow
        Dim column As DataColumn
        Dim selected_program As String = ""

        Dim mydataset As New DataSet
        Dim filteredDocs As New DataTable

        filteredDocs.TableName = "FilteredDocs"

        ' Must be True together with columnsearch for a row to be added. It starts True only when
        ' no program filter applies.
        Dim all_selected As Boolean = False

        Try

            ' Fills three counters: entries in the session dictionary, Usersec lines in the help
            ' documents, and (at the end) the rows returned.
            txtUSSession.Text = _dicUSERSEC.Values.Count.ToString
            Dim md_count As Integer = 0
            For adindex = 0 To _HELPDOCS.Count - 1

                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(adindex).Line_Type, clsDocumentProcessing.DocLineType.Usersec) Then
                    md_count = md_count + 1
                End If
            Next
            txtUSMD.Text = md_count.ToString

            txtUSReturned.Text = "0"

            ' Set up the headers for the filtered Doc data
            For idx = 0 To grid.Columns.Count - 1
                column = New DataColumn
                ' The column names come from the grid's data property names, and the row code
                ' below writes to names such as dcolUsersecID. If a name is missing, the write
                ' throws and the mode's catch stops adding rows.
                column.ColumnName = grid.Columns(idx).DataPropertyName
                column.DataType = System.Type.GetType("System.String")

                ' Add the column to the table
                filteredDocs.Columns.Add(column)
            Next


            ' The sort applies to the table's default view, by ID in ascending order.
            filteredDocs.DefaultView.Sort = String.Format("{0} {1}", "dcolUsersecID", "ASC")
            ' "*All*" marks the case with no program filter. Otherwise the string holds the chosen
            ' program IDs, each in brackets.
            selected_program = "*All*"

            If lstUsersecSearchPrograms.SelectedItems.Count > 0 Then
                selected_program = ""
                ' Maps each selected description back to the first Program document with the same
                ' ShortDesc, ignoring case. For example, selecting "Billing" (ID B1) and "Payroll"
                ' (ID P7) gives "[B1][P7]".
                For Each pgm As String In lstUsersecSearchPrograms.SelectedItems
                    For i = 0 To _HELPDOCS.Count - 1
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.Program) Then
                            If _HELPDOCS.Docs(i).ShortDesc.ToLower = pgm.ToLower Then
                                selected_program = selected_program + "[" & _HELPDOCS.Docs(i).MY_ID & "]"
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' If there are selected rows but no program ids found then all programs must be selected.
                If selected_program.Trim.Length() < 1 Then
                    selected_program = "*All*"
                End If
            End If

            ' Checked means one row per session dictionary entry; unchecked means one row per
            ' visible Usersec help document.
            If rbWhichCurrent.Checked Then

                Try
                    For Each usersdkeyvalue As KeyValuePair(Of String, IMasterfileRetriever) In _dicUSERSEC

                        ' Recomputed for each entry, because the program check further down can
                        ' set it to False.
                        If selected_program = "*All*" Then
                            all_selected = True
                        Else
                            all_selected = False
                        End If

                        Dim passed_test As Boolean = True
                        Dim usersec_id As String = RTrim(usersdkeyvalue.Key)

                        ' PadRight(1) turns an empty key into one space, so Substring(0, 1) cannot
                        ' throw. Only the key's first character is tested.
                        Dim badchar As String = usersec_id.PadRight(1, " "c).Substring(0, 1)
                        ' With the filter box checked, keys that begin with ; [ ] { } ' ` \ or |
                        ' are left out.
                        If qcbFilterBadUsersecs.Checked AndAlso (badchar.Contains(";") Or badchar.Contains("[") Or badchar.Contains("]") _
                            Or badchar.Contains("{") Or badchar.Contains("}") Or badchar.Contains("'") Or badchar.Contains("`") Or badchar.Contains("\") Or badchar.Contains("|")) Then
                            passed_test = False
                        End If


                        If passed_test Then
                            useraccountdatarow = filteredDocs.NewRow

                            ' Spaces become ^ so that gaps inside the ID stay visible. The ID is
                            ' then padded to 8 characters.
                            usersec_id = usersec_id.Replace(" "c, "^"c)
                            useraccountdatarow("dcolUsersecID") = usersec_id.PadRight(8, " "c)

                            ' The settings column is the first 72 characters of the right-trimmed
                            ' Parms, with spaces turned into ^. Padding and then Substring make it
                            ' exactly 72 characters long, cutting off anything beyond.
                            usersec_id = RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).Replace(" "c, "^"c).PadRight(72, " "c).Substring(0, 72)
                            useraccountdatarow("dcolUsersec") = usersec_id

                            ' Parms is padded to 100 so that positions 72 to 87 exist. For
                            ' example, "LIB1" at 72-79 and "SUB" at 80-87 give the origin
                            ' "LIB1:SUB". A blank value, or one holding $GLOBAL, is kept without
                            ' the suffix.
                            usersec_id = RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).PadRight(100, " "c).Substring(72, 8).TrimEnd
                            If usersec_id.Contains("$GLOBAL") Or usersec_id.Trim.Length < 1 Then
                            Else
                                usersec_id = usersec_id + ":" + RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).PadRight(100, " "c).Substring(80, 8).Trim
                            End If
                            useraccountdatarow("dcolUsersecOrigin") = usersec_id

                            ' Reset for each entry, so an entry with no matching help document
                            ' keeps True here.
                            columnsearch = True

                            ' Uses the first Usersec document that is visible, passes
                            ' CheckUsersec("HSU", Security_ID) and matches the row ID through
                            ' UsersecsMatch. The ID passed in is the padded form with carets.
                            For Dindex = 0 To _HELPDOCS.Count - 1
                                ' Search Usersec description


                                If (_HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.Usersec) And _
                                CheckUsersec("HSU", _HELPDOCS.Docs(Dindex).Security_ID) = True) AndAlso _
                                (_HELPDOCS.UsersecsMatch(_HELPDOCS.Docs(Dindex).MY_ID, (useraccountdatarow("dcolUsersecID").ToString)) And _HELPDOCS.Docs(Dindex).Usersec_Visible) Then

                                    useraccountdatarow("dcolUsersecDesc") = _HELPDOCS.Docs(Dindex).ShortDesc

                                    useraccountdatarow("dcolUsersecSecurityID") = _HELPDOCS.Docs(Dindex).Security_ID

                                    ' Scans ProgramUsersec lines whose Link_ID is this usersec's
                                    ' MY_ID. Each match overwrites the program columns, so when
                                    ' nothing ends the loop early, the last match inspected is
                                    ' what stays.
                                    For ProgramDindex = 0 To _HELPDOCS.Count - 1
                                        ' Search for programs that have a match on this usersec.
                                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(ProgramDindex).Line_Type, clsDocumentProcessing.DocLineType.ProgramUsersec) _
                                        And _HELPDOCS.Docs(ProgramDindex).Link_ID = _HELPDOCS.Docs(Dindex).MY_ID Then

                                            If _HELPDOCS.Docs(ProgramDindex).ShortDesc.Trim.Length > 0 Then
                                                ' Applies only when the linking line has a nonblank
                                                ' ShortDesc. VID_REF_PROGRAM appends " Program: "
                                                ' and that description. TEXT_ONLY and OVERRIDE keep
                                                ' the usersec description. Any other option replaces
                                                ' the description with the line's ShortDesc.
                                                Select Case _HELPDOCS.Docs(ProgramDindex).Description_Option
                                                    Case clsDocument.DescOption.VID_REF_OVERRIDE_GEN_HELP_DIR
                                                        ' do nothing. replacement is done in generation program.
                                                    Case clsDocument.DescOption.VID_REF_PROGRAM
                                                        useraccountdatarow("dcolUsersecDesc") = useraccountdatarow("dcolUsersecDesc").ToString + " Program: " + _HELPDOCS.Docs(ProgramDindex).ShortDesc
                                                    Case clsDocument.DescOption.VID_REF_TEXT_ONLY
                                                        ' do nothing
                                                        useraccountdatarow("dcolUsersecDesc") = useraccountdatarow("dcolUsersecDesc").ToString
                                                    Case Else
                                                        useraccountdatarow("dcolUsersecDesc") = _HELPDOCS.Docs(ProgramDindex).ShortDesc
                                                End Select

                                            End If

                                            useraccountdatarow("dcolUsersecProgramID") = _HELPDOCS.Docs(ProgramDindex).MY_ID
                                            ' Takes the program description from the Program
                                            ' document that has the same MY_ID.
                                            For pddindex = 0 To _HELPDOCS.Count - 1
                                                ' Search for programs that have a match on this usersec.
                                                If _HELPDOCS.Docs(ProgramDindex).MY_ID = _HELPDOCS.Docs(pddindex).MY_ID And _HELPDOCS.MatchLineType(_HELPDOCS.Docs(pddindex).Line_Type, clsDocumentProcessing.DocLineType.Program) Then
                                                    useraccountdatarow("dcolUsersecProgramDesc") = _HELPDOCS.Docs(pddindex).ShortDesc
                                                    Exit For
                                                End If
                                            Next
                                            'Program Selected?
                                            If selected_program = "*All*" Then
                                                Exit For
                                            Else
                                                If useraccountdatarow("dcolUsersecProgramID").ToString.Trim.Length > 0 Then
                                                    columnsearch = selected_program.Contains("[" & useraccountdatarow("dcolUsersecProgramID").ToString & "]")
                                                    all_selected = columnsearch
                                                    If columnsearch Then
                                                        Exit For
                                                    End If
                                                End If

                                            End If


                                        End If
                                    Next

                                    ' Only the first matching usersec document is used for each
                                    ' entry.
                                    Exit For

                                End If

                            Next
                            ' With "*All*", every entry that passes the character filter is added,
                            ' even with no matching help document. Under a program filter, an
                            ' entry with no linked program that is selected is dropped, because
                            ' all_selected stays False.
                            If columnsearch And all_selected Then
                                filteredDocs.Rows.Add(useraccountdatarow)

                            End If
                        End If
                    Next


                Catch ex As Exception

                End Try

            Else 'Not Checked.. then show md usersecs
                Try
                    ' This branch starts from the help documents, so Usersec lines with no session
                    ' entry still appear.
                    For Dindex = 0 To _HELPDOCS.Count - 1
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(Dindex).Line_Type, clsDocumentProcessing.DocLineType.Usersec) Then


                            If selected_program = "*All*" Then
                                all_selected = True
                            Else
                                all_selected = False
                            End If


                            If _HELPDOCS.Docs(Dindex).Usersec_Visible Then

                                useraccountdatarow = filteredDocs.NewRow
                                ' The ID comes from the document in upper case, without the caret
                                ' replacement or padding used by the session branch.
                                useraccountdatarow("dcolUsersecID") = _HELPDOCS.Docs(Dindex).MY_ID.ToUpper()
                                useraccountdatarow("dcolUsersecDesc") = _HELPDOCS.Docs(Dindex).ShortDesc
                                useraccountdatarow("dcolUsersecSecurityID") = _HELPDOCS.Docs(Dindex).Security_ID
                                Dim usersecid As String

                                ' Takes the first session entry that UsersecsMatch pairs with this
                                ' document and fills the settings and origin columns with the same
                                ' layout as the session branch. With no match, both columns stay
                                ' empty.
                                For Each usersdkeyvalue As KeyValuePair(Of String, IMasterfileRetriever) In _dicUSERSEC

                                    usersecid = RTrim(usersdkeyvalue.Key)

                                    If _HELPDOCS.UsersecsMatch(_HELPDOCS.Docs(Dindex).MY_ID, usersecid) Then
                                        usersecid = usersecid.Replace(" "c, "^"c)
                                        usersecid = RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).Replace(" "c, "^"c).PadRight(72, " "c).Substring(0, 72)

                                        useraccountdatarow("dcolUsersec") = usersecid

                                        usersecid = RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).PadRight(100, " "c).Substring(72, 8).TrimEnd
                                        If usersecid.Contains("$GLOBAL") Or usersecid.Trim.Length < 1 Then
                                        Else
                                            usersecid = usersecid + ":" + RTrim(CType(usersdkeyvalue.Value, USERSEC256).Parms).PadRight(100, " "c).Substring(80, 8).Trim
                                        End If

                                        useraccountdatarow("dcolUsersecOrigin") = usersecid


                                        Exit For

                                    End If

                                Next


                                columnsearch = True

                                ' Uses the same program linking, description options and selection
                                ' test as the session branch.
                                For ProgramDindex = 0 To _HELPDOCS.Count - 1
                                    ' Search for programs that have a match on this usersec.
                                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(ProgramDindex).Line_Type, clsDocumentProcessing.DocLineType.ProgramUsersec) _
                                    And _HELPDOCS.Docs(ProgramDindex).Link_ID = _HELPDOCS.Docs(Dindex).MY_ID Then

                                        If _HELPDOCS.Docs(ProgramDindex).ShortDesc.Trim.Length > 0 Then
                                            Select Case _HELPDOCS.Docs(ProgramDindex).Description_Option
                                                Case clsDocument.DescOption.VID_REF_OVERRIDE_GEN_HELP_DIR
                                                    ' do nothing.  Replacement is done on the generation program.
                                                Case clsDocument.DescOption.VID_REF_PROGRAM
                                                    useraccountdatarow("dcolUsersecDesc") = useraccountdatarow("dcolUsersecDesc").ToString + " Program: " + _HELPDOCS.Docs(ProgramDindex).ShortDesc
                                                Case clsDocument.DescOption.VID_REF_TEXT_ONLY
                                                    ' do nothing
                                                    useraccountdatarow("dcolUsersecDesc") = useraccountdatarow("dcolUsersecDesc").ToString
                                                Case Else
                                                    useraccountdatarow("dcolUsersecDesc") = _HELPDOCS.Docs(ProgramDindex).ShortDesc
                                            End Select
                                        End If

                                        useraccountdatarow("dcolUsersecProgramID") = _HELPDOCS.Docs(ProgramDindex).MY_ID
                                        For pddindex = 0 To _HELPDOCS.Count - 1
                                            ' Search for programs that have a match on this usersec.
                                            If _HELPDOCS.Docs(ProgramDindex).MY_ID = _HELPDOCS.Docs(pddindex).MY_ID And _HELPDOCS.MatchLineType(_HELPDOCS.Docs(pddindex).Line_Type, clsDocumentProcessing.DocLineType.Program) Then
                                                useraccountdatarow("dcolUsersecProgramDesc") = _HELPDOCS.Docs(pddindex).ShortDesc
                                                Exit For
                                            End If
                                        Next
                                        'Program Selected?
                                        If selected_program = "*All*" Then
                                            columnsearch = True
                                            Exit For
                                        Else
                                            If useraccountdatarow("dcolUsersecProgramID").ToString.Trim.Length > 0 Then
                                                columnsearch = selected_program.Contains("[" & useraccountdatarow("dcolUsersecProgramID").ToString & "]")
                                                all_selected = columnsearch
                                                If columnsearch Then
                                                    Exit For
                                                End If
                                            End If

                                        End If


                                    End If
                                Next

                                ' Check to make sure the data is displayed.
                                If columnsearch And all_selected Then
                                    filteredDocs.Rows.Add(useraccountdatarow)

                                End If

                            End If

                        End If
                    Next

                Catch ex As Exception

                End Try

            End If

            ' Marks every added row as unchanged before the table is handed to the grid.
            filteredDocs.AcceptChanges()

            mydataset.Tables.Add(filteredDocs)
            txtUSReturned.Text = filteredDocs.Rows.Count.ToString

        Catch ex As Exception
            ' The caller then binds Nothing and the grid shows no rows.
            mydataset = Nothing
        End Try

        Return mydataset
    End Function

    ''' <summary>
    ''' Unlike the list and checkbox handlers, this restarts the timer whether or not MeInitialized
    ''' is set.
    ''' </summary>
    Private Sub txtUsersecSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsersecSearch.TextChanged, txtUsersecSearch.TextChanged
        _txtfieldhasfocus = True
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs from the timer tick. It rebuilds the grid, restores column visibility, shows the first
    ''' row's help text, highlights matches for the search text and returns focus to the search box.
    ''' </summary>
    Sub SetupUsersecGrid()



        ' The control stays disabled during the rebuild. It is enabled again after the Try block,
        ' even when an exception is caught.
        Me.Enabled = False

        Try

            Dim dset As DataSet = ReturnDataSetofFilteredDocs(txtUsersecSearch.Text, dgvUserSec)

            ' First clear the old selected grid if data is dynamic.

            With dgvUserSec
                ' Clear the grid just to make sure it's empty

                If dgvUserSec.RowCount > 0 Then
                    Try
                        .ClearGrid()
                    Catch ex As Exception

                    End Try
                End If

                ' The grid is hidden while its data source and member are swapped.
                .Visible = False
                Try
                    .DataSource = dset
                    ' Must equal the TableName set in ReturnDataSetofFilteredDocs, or the grid
                    ' binds no rows.
                    .DataMember = "FilteredDocs"
                Catch ex As Exception

                End Try

                dgvUserSec.Visible = True
            End With

            ' Check to see if we need to be sparse or detailed with columns

            If dgvUserSec.RowCount > 0 Then
                Try
                    ' The same mapping is used in qcbHide_CheckedChanged; keep the two in step.
                    dgvUserSec.Columns("colUsersec").Visible = Not qcbHideSettings.Checked
                    dgvUserSec.Columns("colUsersecProgramDesc").Visible = Not qcbHideProgramDesc.Checked
                    dgvUserSec.Columns("colUsersecProgramID").Visible = Not qcbHideProgramID.Checked
                    dgvUserSec.Columns("colUsersecSecurityID").Visible = Not qcbHideSecurityID.Checked
                    dgvUserSec.Columns("colUsersecDesc").Visible = Not qcbHideUsersecDesc.Checked
                    dgvUserSec.Columns("colUsersecOrigin").Visible = Not qcbHideOrigin.Checked

                Catch ex As Exception

                End Try

            End If

            rtbUsersecDescription.Text = ""
            ' Shows the help text for the first row, in the same format as dgvUserSec_CellEnter,
            ' and sorts by ID when a match is found.
            If dgvUserSec.RowCount > 0 Then

                For i = 0 To _HELPDOCS.Count - 1
                    If dgvUserSec.Rows(0).Cells("colUsersecID").Value IsNot Nothing Then
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.UsersecHelp) Then

                            If dgvUserSec.Rows(0).Cells("colUsersecID").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower Then
                                rtbUsersecDescription.Text = _HELPDOCS.Docs(i).ShortDesc & " --- " & ControlChars.NewLine + ControlChars.NewLine + _HELPDOCS.Docs(i).LongDescAll
                                Me.dgvUserSec.Sort(Me.dgvUserSec.Columns("colUsersecID"), System.ComponentModel.ListSortDirection.Ascending)

                                Me.Enabled = True
                                ' The search highlighting, the MeInitialized flag and the focus
                                ' handling at the end of the method still follow.
                                Exit For
                            End If
                        End If
                    End If
                Next

                ' now check to see if there is at least one row in the row's cells collection.
            End If
            If dgvUserSec.RowCount > 0 Then
                ' Sort the grid porperly after the data has been added
                If dgvUserSec.Rows(0).Cells.Item(1).Value IsNot Nothing Then
                    ' Sorts ascending by ID whenever the first row's second cell holds a value,
                    ' whether or not help text was found.
                    Me.dgvUserSec.Sort(Me.dgvUserSec.Columns("colUsersecID"), System.ComponentModel.ListSortDirection.Ascending)

                End If
            End If

            ' Rows whose GetCellValue(0, irow) text contains the trimmed search text, ignoring
            ' case, turn light green. For example, "pr" matches "PRINT".
            If Me.txtUsersecSearch.Text.Length > 0 Then
                ' First check to see if the cell values match
                For irow As Integer = 0 To dgvUserSec.RowCount - 1
                    If dgvUserSec.GetCellValue(0, irow).ToString.ToLower.Contains(Me.txtUsersecSearch.Text.ToLower.Trim) Then
                        Me.dgvUserSec.ChangeARowsBackColor(irow, Color.LightGreen)
                    End If
                Next
                ' A second pass moves to the first matching row. A failure to move is ignored.
                For irow As Integer = 0 To dgvUserSec.RowCount - 1
                    If dgvUserSec.GetCellValue(0, irow).ToString.ToLower.Contains(Me.txtUsersecSearch.Text.ToLower.Trim) Then
                        Try
                            dgvUserSec.GotoCell(irow, 0, False)
                        Catch ex As Exception

                        End Try

                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
        ' From here on, ClearSearch, CheckedChanged and the list handler restart the timer.
        MeInitialized = True
        Me.Enabled = True

        If _txtfieldhasfocus Then
            _txtfieldhasfocus = False

            If txtUsersecSearch.Text.Length > 0 Then
                ' Puts the caret at the end of the text so that typing carries on where it
                ' stopped.
                txtUsersecSearch.SelectionStart = txtUsersecSearch.Text.Length
                txtUsersecSearch.Focus()

            End If

            txtUsersecSearch.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Restarts the search timer, but only once the first grid build is done.
    ''' </summary>
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The Static flag blocks a nested call while a selection change is still being handled. Before
    ''' the first build, no restart happens.
    ''' </summary>
    Private Sub lstUsersecSearchPrograms_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsersecSearchPrograms.SelectedIndexChanged
        Static _selchanging As Boolean = False
        If _selchanging Then Exit Sub

        _selchanging = True

        If MeInitialized Then
            TimerSearch.Enabled = False
            TimerSearch.Enabled = True
        End If
        _selchanging = False

    End Sub

    Private Sub dgvUserSec_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgvUserSec.MouseUp
        Dim defaultmenuitemtext As String
        'Ensure that the right mouse button was used.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click moves the current cell to the clicked row so the menu acts on that
            ' row.
            ' A click on the header or below the rows hits no row and leaves the current cell.
            Dim hitRow As Integer = dgvUserSec.HitTest(e.Location.X, e.Location.Y).RowIndex
            If hitRow > -1 Then dgvUserSec.CurrentCell = dgvUserSec.Rows(hitRow).Cells(0)
        End If
        ' With no rows there is no usersec to name or open.
        If dgvUserSec.CurrentRow Is Nothing Then Exit Sub
        ' Updates the main form's menu item text with the current row's usersec ID.
        _mainForm.tsmFAHELPOpenUsersec.Text = "Open MTUS Manual to Usersec: " & CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)) & " [Ctrl+F1]"

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Build the menu you want to display.
            Dim cxmnu As New ContextMenu()
            ' The first item opens the manual without a topic.
            Dim mi As New MenuItem("Open Modules\Tasks (MTUS) Security Manual" + " [F1]")
            AddHandler mi.Click, AddressOf Me.HelpRequestMenuHandler
            cxmnu.MenuItems.Add(mi)

            defaultmenuitemtext = ""
            ' The fourth argument is read back after the call. A nonblank value adds a second item
            ' that opens the manual at this usersec.
            Call TELTANORClass.HelpFindKey("mtus", CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)).ToLower, "us", defaultmenuitemtext)

            If defaultmenuitemtext.Trim.Length > 0 Then
                mi = New MenuItem("Open MTUS Manual to Usersec: " & CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)) & " [Ctrl+F1]")
                AddHandler mi.Click, AddressOf Me.HelpRequestMenuHandler
                cxmnu.MenuItems.Add(mi)

            End If

            'Display the menu if the right mouse button was clicked.
            cxmnu.Show(dgvUserSec, New Point(e.X, e.Y))

        Else

            ' For any other button, the manual opens at the usersec directly when a key is found,
            ' and nothing happens otherwise.
            defaultmenuitemtext = ""
            'sub topic does not apply to usercodes
            Call TELTANORClass.HelpFindKey("mtus", CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)).ToLower, "us", defaultmenuitemtext)

            If defaultmenuitemtext.Trim.Length > 0 Then
                Call TELTANORClass.HelpAddRequest("open", "mtus", CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)).ToLower, "us")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Tells the menu items apart by their text, which must match the text built in
    ''' dgvUserSec_MouseUp.
    ''' </summary>
    Private Sub HelpRequestMenuHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
        'Menu item selected determines search level
        Dim miSender As MenuItem
        miSender = CType(Sender, MenuItem)
        Dim SubTopic As String = ""
        Select Case True
            ' Select Case True takes the first case that is True. The Ctrl+F1 item contains "open
            ' mtus manual" when lowercased; the F1 item does not, so it falls to the next case.
            Case miSender.Text.ToLower.Contains("Open MTUS Manual".ToLower)
                Try
                    SubTopic = ""
                    Call TELTANORClass.HelpFindKey("mtus", CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)).ToLower, "us", SubTopic)

                    If SubTopic.Trim.Length > 0 Then
                        Call TELTANORClass.HelpAddRequest("open", "mtus", CStr(dgvUserSec.GetCellValue(0, dgvUserSec.CurrentRow.Index)).ToLower, "us")
                    Else
                        ' When no key is found, the manual opens without a topic.
                        Call TELTANORClass.HelpAddRequest("open", "mtus", "", "")

                    End If

                Catch ex As Exception

                End Try

            Case miSender.Text = "Open Modules\Tasks (MTUS) Security Manual" & " [F1]"
                Try
                    Call TELTANORClass.HelpAddRequest("open", "mtus", "", "")
                Catch ex As Exception

                End Try
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds first and then disables the timer, so each restart yields a single rebuild.
    ''' </summary>
    Private Sub TimerSearch_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerSearch.Tick
        SetupUsersecGrid()
        TimerSearch.Enabled = False

    End Sub


    ''' <summary>
    ''' Restarts the timer unconditionally, like the text box handler.
    ''' </summary>
    Private Sub qcbFilterBadUsersecs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbFilterBadUsersecs.CheckedChanged
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True

    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons, and each change restarts the timer.
    ''' </summary>
    Private Sub rbWhich_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbWhichAll.CheckedChanged, rbWhichCurrent.CheckedChanged
        TimerSearch.Enabled = False
        TimerSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' Visibility changes apply only when rows exist. With an empty grid, they are applied by the
    ''' next rebuild in SetupUsersecGrid.
    ''' </summary>
    Private Sub qcbHide_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbHideOrigin.CheckedChanged, qcbHideProgramDesc.CheckedChanged, qcbHideProgramID.CheckedChanged, qcbHideSecurityID.CheckedChanged, qcbHideSettings.CheckedChanged, qcbHideUsersecDesc.CheckedChanged
        If dgvUserSec.RowCount > 0 Then
            Try
                dgvUserSec.Columns("colUsersec").Visible = Not qcbHideSettings.Checked
                dgvUserSec.Columns("colUsersecProgramDesc").Visible = Not qcbHideProgramDesc.Checked
                dgvUserSec.Columns("colUsersecProgramID").Visible = Not qcbHideProgramID.Checked
                dgvUserSec.Columns("colUsersecSecurityID").Visible = Not qcbHideSecurityID.Checked
                dgvUserSec.Columns("colUsersecDesc").Visible = Not qcbHideUsersecDesc.Checked
                dgvUserSec.Columns("colUsersecOrigin").Visible = Not qcbHideOrigin.Checked

            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub ucUsersec_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ucUsersec_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub
End Class
