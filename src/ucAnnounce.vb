' Shows the announcements whose date window contains the current time in a grid, with a
' description pane and buttons to copy or open each one's link. SetupAnnounceGrid gets a sorted
' table from ReturnDataSetofFilteredDocs, which parses the fixed-width lines of __HELPSURV_RAW,
' then binds it and describes the first row through ProcessGridClick. Cell entry and row clicks
' write the shared fields _ID and _LINK and enable the buttons. The open, double-click and viewed
' handlers read those fields, call EntryPoint.WriteSurvey with _ID, set the current row's Viewed
' cell to Yes and clear __ShowSURVEY.
Imports System.IO
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Public Class ucAnnounce
    ''' <summary>
    ''' ID of the last row entered or clicked; every path that records a view passes this value to
    ''' EntryPoint.WriteSurvey.
    ''' </summary>
    Private _ID As String = ""
    ''' <summary>
    ''' Link of the selected row; an empty value makes the copy and open paths clear the clipboard
    ''' instead of setting it.
    ''' </summary>
    Private _LINK As String = ""
    Private _CurrentRow As Integer = -1

    ''' <summary>
    ''' Only resets the grid and the detail pane; the grid is filled later by SetupAnnounceGrid.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.Dock = DockStyle.Fill
        PerformStartupChores()
    End Sub

    Private Sub DisplayStatusInMainForm(msg As String)
        EntryPoint._mainForm.DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Returns the control to the no-selection state: empty pane, no link, and both buttons
    ''' disabled until a row supplies a link.
    ''' </summary>
    Private Sub PerformStartupChores()
        grdAnnounce.ClearGrid()
        rtbDocumentDescription.Text = ""
        btnCopy.Enabled = False
        btnOpen.Enabled = False
        _LINK = ""
        _CurrentRow = -1
    End Sub

    ''' <summary>
    ''' Clears the selection, then looks the row's ID up in _HELPDOCS with a trimmed,
    ''' case-insensitive match. Only a match restores the link and the buttons. CellClick also calls
    ''' ProcessGridClick, and both write the same fields, so whichever runs last decides the shown
    ''' state.
    ''' </summary>
    Private Sub grdSearchResults_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grdAnnounce.CellEnter
        btnCopy.Enabled = False
        btnOpen.Enabled = False
        rtbDocumentDescription.Text = ""
        _LINK = ""
        _CurrentRow = -1
        If (e.RowIndex > -1 And grdAnnounce.RowCount > 0) Then
            ' The row's own ID is the one Mark as Viewed records, with or without a help document.
            _ID = Convert.ToString(grdAnnounce.Rows(e.RowIndex).Cells("colAnnounceHelpName").Value)
            ' The first matching help document wins because of Exit For. The pane shows its short
            ' text, then " --- " and two line breaks, then the full long text.
            For i = 0 To _HELPDOCS.Count - 1
                With grdAnnounce.Rows(e.RowIndex)
                    If .Cells("colAnnounceHelpName").Value IsNot Nothing Then
                        If (.Cells("colAnnounceHelpName").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(i).MY_ID.Trim.ToLower) Then
                            rtbDocumentDescription.Text = _HELPDOCS.Docs(i).ShortDesc & " --- " & vbCrLf & vbCrLf & _HELPDOCS.Docs(i).LongDescAll
                            _LINK = _HELPDOCS.Docs(i).FileLocation
                            _CurrentRow = e.RowIndex
                            btnCopy.Enabled = True
                            btnOpen.Enabled = True
                            Exit For
                        End If
                    End If
                End With
            Next

        End If
    End Sub

    ''' <summary>
    ''' Fills the pane from the row's description cell, then sets _ID and _LINK from the ID and link
    ''' cells and enables both buttons.
    ''' </summary>
    Public Sub ProcessGridClick(row As Integer)
        btnCopy.Enabled = False
        btnOpen.Enabled = False
        rtbDocumentDescription.Text = grdAnnounce.Rows(grdAnnounce.Row.Index).Cells("colAnnounceHelpDesc").Value & Chr(13) & Chr(10) & "------------------------"
        _LINK = ""
        _CurrentRow = -1

        ' A row index of -1, such as a header click, skips the block. A null ID or link cell
        ' throws inside the Try, and the empty Catch leaves both buttons disabled.
        Try
            If (row > -1 And grdAnnounce.RowCount > 0) Then

                _ID = grdAnnounce.Rows(row).Cells("colAnnounceHelpName").Value.ToString
                _LINK = grdAnnounce.Rows(row).Cells("colAnnounceLink").Value.ToString
                _CurrentRow = row
                btnCopy.Enabled = True
                btnOpen.Enabled = True
                For i = 0 To __HELPSURV_DESC_RAW.GetUpperBound(0)
                    ' Raw description lines carry the ID at columns 4-33 and text from 39 on.
                    ' Every matching line is appended, which joins a multi-line description. Short
                    ' lines are padded to 39 characters, so they add an empty line.
                    If grdAnnounce.Rows(row).Cells("colAnnounceHelpName").Value.ToString.Trim.ToLower = __HELPSURV_DESC_RAW(i).PadRight(39).Substring(4, 30).Trim.ToLower Then
                        rtbDocumentDescription.Text += vbCrLf & __HELPSURV_DESC_RAW(i).PadRight(39).Substring(39)
                    End If
                Next

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the link to the clipboard and opens it in a browser. The view is recorded even when
    ''' the browser fails to start, because that Try swallows its exception.
    ''' </summary>
    Public Sub Open_Survey()
        If _LINK <> String.Empty Then
            Clipboard.SetText(_LINK)
        Else
            Clipboard.Clear()
        End If
        Try
            Dim browserProcess As New Process()
            Dim startInfo As New ProcessStartInfo()
            ' The link is passed as the only argument to whatever program GetDefaultBrowser
            ' returns.
            startInfo.FileName = GetDefaultBrowser()
            startInfo.Arguments = _LINK
            browserProcess.StartInfo = startInfo
            browserProcess.Start()
        Catch ex As Exception

        End Try
        'record that User has viewed the Annoucement
        EntryPoint.WriteSurvey(_ID)
        Try
            ' Marks the grid's current row; the Try keeps a grid with no current row from raising.
            grdAnnounce.Rows(grdAnnounce.Row.Index).Cells("colViewed").Value = "Yes"
            __ShowSURVEY = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds one table whose columns are the grid's DataPropertyNames. Each filled row also needs
    ''' the columns this method writes by name; if one is absent, the assignment throws and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function ReturnDataSetofFilteredDocs(SearchText As String, grid As TELTANORGridNET) As DataSet
        Dim ds As New DataSet
        Dim dtRow As DataRow
        Dim dtCol As DataColumn
        Dim tbl As New DataTable
        tbl.TableName = "FilteredDocs"
        'add columns from grid
        Try

            For i = 0 To grid.Columns.Count - 1
                dtCol = New DataColumn
                dtCol.ColumnName = grid.Columns(i).DataPropertyName
                Select Case grid.Columns(i).DataPropertyName
                    Case "dcolAnnounceStartDate"
                        ' The two date columns are typed DateTime so that the start-date sort
                        ' below is chronological rather than textual.
                        dtCol.DataType = System.Type.GetType("System.DateTime")
                    Case "dcolAnnounceEndDate"
                        dtCol.DataType = System.Type.GetType("System.DateTime")
                    Case Else

                        dtCol.DataType = System.Type.GetType("System.String")
                End Select
                tbl.Columns.Add(dtCol)
            Next

            'set sort for datatable
            tbl.DefaultView.Sort =
             String.Format("{0} {1}", "dcolAnnounceStartDate", "ASC")

            Dim tmpstring As String
            Dim tmpstringend As String
            Dim dtAnDate As DateTime
            Dim dtAnEndDate As DateTime


            For i = 0 To __HELPSURV_RAW.GetUpperBound(0)
                ' Padding to 400 keeps Substring from throwing on short lines. A line that ends
                ' before column 117 gives blank fields, which trim to length 0 and are skipped.
                tmpstring = __HELPSURV_RAW(i).PadRight(400).Substring(117, 8).TrimEnd()
                tmpstringend = __HELPSURV_RAW(i).PadRight(400).Substring(126, 8).TrimEnd()
                ' yyyyMMdd becomes MM/dd/yyyy, read month first. The start is taken at 00:01 AM and
                ' the end at 11:59 PM, so the whole end day counts. A line is skipped if either date
                ' is shorter than eight characters or does not parse.
                If tmpstring.Length = 8 AndAlso tmpstringend.Length = 8 AndAlso (DateTime.TryParse(tmpstring.Substring(4, 2) & "/" & tmpstring.Substring(6, 2) & "/" & tmpstring.Substring(0, 4) & " " & "00:01 AM", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtAnDate)) AndAlso (DateTime.TryParse(tmpstringend.Substring(4, 2) & "/" & tmpstringend.Substring(6, 2) & "/" & tmpstringend.Substring(0, 4) & " " & "11:59 PM", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtAnEndDate)) Then
                    ' Both bounds are inclusive: the row shows from 00:01 on the start day through
                    ' 11:59 PM on the end day.
                    If (DateTime.Compare(Now, dtAnDate) >= 0) And (DateTime.Compare(Now, dtAnEndDate) <= 0) Then
                        dtRow = tbl.NewRow
                        ' Field layout: ID at 5 for 30 characters, description at 36 for 80, and
                        ' link at 135 for 300.
                        dtRow("dcolAnnounceHelpName") = __HELPSURV_RAW(i).PadRight(400).Substring(5, 30).TrimEnd()
                        dtRow("dcolAnnounceHelpDesc") = __HELPSURV_RAW(i).PadRight(400).Substring(36, 80).TrimEnd()
                        ' This field reaches column 434, past the 400 used elsewhere, hence the
                        ' padding to 500.
                        dtRow("dcolAnnounceLink") = __HELPSURV_RAW(i).PadRight(500).Substring(135, 300).TrimEnd()
                        dtRow("dcolAnnounceStartDate") = dtAnDate
                        dtRow("dcolAnnounceEndDate") = dtAnEndDate
                        dtRow("dcolViewed") = "No"
                        ' A file named after the ID in the updates folder under the data root
                        ' marks the announcement as already viewed.
                        If File.Exists(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataRoot & "\updates\" & (__HELPSURV_RAW(i).PadRight(400).Substring(5, 30).TrimEnd())) Then
                            dtRow("dcolViewed") = "Yes"
                        End If
                        tbl.Rows.Add(dtRow)
                    End If
                End If


            Next

            ' Marks the added rows as unchanged before the table goes into the DataSet.
            tbl.AcceptChanges()
            ds.Tables.Add(tbl)

        Catch ex As Exception
            ds = Nothing

        End Try

        Return ds
    End Function


    Public Sub SetupAnnounceGrid()
        ' The control stays disabled while the grid is rebuilt; both the normal path and the Catch
        ' enable it again.
        Me.Enabled = False

        Try
            Dim ds = ReturnDataSetofFilteredDocs("", grdAnnounce)
            grdAnnounce.ClearGrid()
            ' The grid is hidden during rebinding and shown again on every exit path.
            grdAnnounce.Visible = False

            Try
                ' A Nothing DataSet from a failed build lands here; the inner Try keeps a failed
                ' binding from skipping the rest.
                grdAnnounce.DataSource = ds
                grdAnnounce.DataMember = "FilteredDocs"
            Catch ex As Exception

            End Try

            ' When the first raw line is empty or Nothing, no row is described.
            If __HELPSURV_RAW(0) = vbNullString Then
                grdAnnounce.Visible = True
                Me.Enabled = True
                Exit Sub
            End If

            If grdAnnounce.Rows.Count > 0 Then
                ' Selects the first row, the earliest start date, so the pane and buttons are
                ' filled when the control opens.
                ProcessGridClick(0)
            End If

            grdAnnounce.Visible = True
            Me.Enabled = True
        Catch ex As Exception
            ' The grid and the control are given back even when the rebinding failed.
            grdAnnounce.Visible = True
            Me.Enabled = True
        End Try

    End Sub

    Private Sub grdAnnounce_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdAnnounce.CellClick
        ProcessGridClick(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Copies the current link, or clears the clipboard when no row has supplied one, then shows
    ''' the link in a message.
    ''' </summary>
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        If _LINK <> String.Empty Then
            Clipboard.SetText(_LINK)
        Else
            Clipboard.Clear()
        End If
        MessageBox.Show("Link copied to Clipboard:" & _LINK & vbCrLf & vbCrLf & vbCrLf, "Copy Link to Clipboard" & vbCrLf & vbCrLf & vbCrLf, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 1200, Nothing, System.Drawing.ContentAlignment.TopLeft)

    End Sub

    ''' <summary>
    ''' Does the same work as Open_Survey: copy, launch, record the view, and mark the row.
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        If _LINK <> String.Empty Then
            Clipboard.SetText(_LINK)
        Else
            Clipboard.Clear()
        End If

        Try
            Dim browserProcess As New Process()
            Dim startInfo As New ProcessStartInfo()
            startInfo.FileName = GetDefaultBrowser()
            startInfo.Arguments = _LINK
            browserProcess.StartInfo = startInfo
            browserProcess.Start()

        Catch ex As Exception

        End Try
        'record that User has viewed the Annoucement
        EntryPoint.WriteSurvey(_ID)
        Try
            grdAnnounce.Rows(grdAnnounce.Row.Index).Cells("colViewed").Value = "Yes"
            __ShowSURVEY = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the view without opening anything, using whatever _ID the last selection set.
    ''' </summary>
    Private Sub btnViewed_Click(sender As Object, e As EventArgs) Handles btnViewed.Click
        EntryPoint.WriteSurvey(_ID)
        Try
            grdAnnounce.Rows(grdAnnounce.Row.Index).Cells("colViewed").Value = "Yes"
            __ShowSURVEY = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' If the clipboard call fails, it is tried once more after a Clear; a second failure is
    ''' ignored so that the browser launch and the recording still run.
    ''' </summary>
    Private Sub grdAnnounce_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdAnnounce.CellDoubleClick
        Try
            If _LINK <> String.Empty Then
                Clipboard.SetText(_LINK)
            Else
                Clipboard.Clear()
            End If
        Catch ex As Exception
            Try
                Clipboard.Clear()
                Clipboard.SetText(_LINK)
            Catch ex2 As Exception

            End Try
        End Try
        Try
            Dim browserProcess As New Process()
            Dim startInfo As New ProcessStartInfo()
            startInfo.FileName = GetDefaultBrowser()
            startInfo.Arguments = _LINK
            browserProcess.StartInfo = startInfo
            browserProcess.Start()

        Catch ex As Exception

        End Try
        'record that User has viewed the Annoucement
        EntryPoint.WriteSurvey(_ID)
        Try
            grdAnnounce.Rows(grdAnnounce.Row.Index).Cells("colViewed").Value = "Yes"
            __ShowSURVEY = False
        Catch ex As Exception

        End Try
    End Sub
End Class
