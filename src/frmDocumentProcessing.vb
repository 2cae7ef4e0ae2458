' Downloads one file from a remote HTTPS directory into a local directory and, for documents,
' turns the downloaded ".qzip" into the local document file. ProcessFile stores the settings, uses
' the local checksums list to decide whether a download is needed, and calls GetFile. GetFile
' starts BackgroundWorker1 and pumps messages until the worker finishes. The worker streams the
' response to disk and reports back on the UI thread through Me.Invoke: ShowMessage for progress,
' and DownloadComplete at the end, which does the unpacking. The name fields and the status text
' are shared between both threads.
Option Explicit On
Option Strict On

Public Class frmDocumentProcessing

    ''' <summary>
    ''' These signatures match ShowMessage and DownloadComplete, so the worker thread can hand those
    ''' calls to the UI thread with Me.Invoke.
    ''' </summary>
    Delegate Sub ShowMessageSafe(ByVal Document As String, ByVal TotalLength As Integer, ByVal TotalRead As Integer, ByVal TotalMilliseconds As Integer, ByVal LargestRead As Integer, ByVal Done As Boolean)
    Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)

    ''' <summary>
    ''' Only GoodFileHash uses this, to compute the value it compares with a checksums line.
    ''' </summary>
    Dim _QZIPandMD5 As New TELTANORSystem.GUI.Controls.QZIPandMD5
    Private _ProcessCmd As String = "getdoc"
    Private _FileName As String = "checksums.txt"
    Private _FileRemoteDirectory As String = _DefaultDocumentURL
    Private _FileLocalDirectory As String = " "
    ''' <summary>
    ''' ShowMessage builds this from the name, sizes and speed, and DownloadComplete appends the
    ''' processing time before logging it.
    ''' </summary>
    Private _LastDocumentDownloadedStatus As String = ""

    ''' <summary>
    ''' Only DownloadComplete sets this, after a failed request, a cancel or a failed unpack; each
    ''' ProcessFile call resets it.
    ''' </summary>
    Private _Cancelled As Boolean = False
    Private _ShowStatusMessages As Boolean = False

    ''' <summary>
    ''' When a download is needed, this returns only after the worker has ended and DownloadComplete
    ''' has run, so the caller can read Cancelled straight away. Only the command "getdoc", in any
    ''' case, ever downloads; other commands just store the settings.
    ''' </summary>
    Public Sub ProcessFile(ByVal Name As String, ByVal LocalDirectory As String, ByVal RemoteDirectory As String, ByVal Cmd As String, Optional ShowMessages As Boolean = True)

        Me.ShowStatusMessages = ShowMessages
        _Cancelled = False

        ' Blank arguments keep the previous value, so settings carry over between calls on the
        ' same form; Cancelled tells of this call alone.
        If Name.Trim.Length > 0 Then Me.FileName = Name
        If LocalDirectory.Trim.Length > 0 Then Me.FileLocalDirectory = LocalDirectory
        If RemoteDirectory.Trim.Length > 0 Then Me.FileRemoteDirectory = RemoteDirectory
        If Cmd.Trim.Length > 0 Then Me.ProcessCmd = Cmd

        ' With this flag set, the settings above are still stored, but nothing is checked or
        ' fetched.
        If __NO_DOWNLOADS Then Exit Sub

        ' The checksums list and the four help lists are fetched on every "getdoc" call, with no
        ' local check; every other name counts as a document.
        If Me.FileName.Contains("checksums.txt") Or Me.FileName.Contains("helpptag.txt") Or Me.FileName.Contains("helpqss.txt") Or Me.FileName.Contains("helpmd.txt") Or Me.FileName.Contains("helpdate.txt") Then
            If Me.ProcessCmd = "getdoc" Then
                GetFile()
            End If
        Else 'must be a document of some sort
            ' A document is kept locally under its GetDocID value plus its original extension,
            ' e.g. "guide.pdf" with ID "d17" is stored as "d17.pdf". It is fetched again when that
            ' file is missing or its hash fails the checksums check.
            If IO.File.Exists(IO.Path.Combine(Me.FileLocalDirectory, GetDocID(Me.FileName) & IO.Path.GetExtension(Me.FileName))) Then
                If GoodFileHash(IO.Path.Combine(Me.FileLocalDirectory, Me.FileName), IO.Path.Combine(Me.FileLocalDirectory, GetDocID(Me.FileName) & IO.Path.GetExtension(Me.FileName))) Then
                Else
                    If Me.ProcessCmd = "getdoc" Then
                        GetFile()
                    End If
                End If
            Else
                If Me.ProcessCmd = "getdoc" Then
                    GetFile()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Placing the form 100 pixels past the right edge of the primary working area keeps the brief
    ''' Show out of sight. Show followed by Hide gives the form the window handle that the worker's
    ''' Me.Invoke calls need.
    ''' </summary>
    Private Sub GetFile()
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Dim saWorkingRectangle As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        Me.Left = saWorkingRectangle.Width + 100
        Me.Show()
        Me.Hide()
        Application.DoEvents()

        Me.Visible = False
        Application.DoEvents()
        ' The Load handler runs on the first Show and may already have centred the form when
        ' status messages are on.
        If Me.Left < 1 Then Me.Left = 1

        Application.DoEvents()
        ' Only HTTPS addresses are downloaded; any other address is logged as a bad URL, and
        ' Cancelled stays False.
        If (Me.FileRemoteFullName <> "" AndAlso Me.FileRemoteFullName.StartsWith("https://")) Then
            lblSaveFileTo.Text = "Save to: " & IO.Path.Combine(Me.FileLocalDirectory, GetDocID(Me.FileName) & IO.Path.GetExtension(Me.FileName))
            btnCancel.Enabled = True

            ' Waiting here makes ProcessFile synchronous. DoEvents lets the worker's Invoke calls
            ' to ShowMessage and DownloadComplete run on this thread while it loops.
            BackgroundWorker1.RunWorkerAsync()

            Do While BackgroundWorker1.IsBusy
                Application.DoEvents()
            Loop
        Else
            AddToHelpLogFile("BADURL Name:" & Me.FileRemoteFullName)
        End If

    End Sub

    ''' <summary>
    ''' Each line of the local checksums.txt is split on "|" and needs at least three fields. A line
    ''' matches when its first field, lowercased, equals the file-name part of realfilename and is
    ''' contained in FileName, and its second field equals, ignoring case, what MD5File3 gives for
    ''' fileID. The first match returns True, and no match returns False. A missing checksums.txt
    ''' throws from ReadAllLines.
    ''' </summary>
    Private Function GoodFileHash(ByVal realfilename As String, ByVal fileID As String) As Boolean
        Dim listitems() As String
        listitems = IO.File.ReadAllLines(IO.Path.Combine(Me.FileLocalDirectory, "checksums.txt"))

        For Each line As String In listitems
            Dim parts() As String = line.Split("|"c)
            If parts.GetUpperBound(0) > 1 AndAlso FileName.ToLower.Contains(parts(0).ToLower) AndAlso parts(0).ToLower = IO.Path.GetFileName(realfilename) AndAlso parts(1).ToLower = _QZIPandMD5.MD5File3(fileID).ToLower() Then
                Return True 'check was good on this file
            End If
        Next

        Return False
    End Function

    Public Property ShowStatusMessages() As Boolean
        Get
            Return _ShowStatusMessages
        End Get
        Set(ByVal value As Boolean)
            _ShowStatusMessages = value
        End Set
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return _Cancelled
        End Get
    End Property

    ''' <summary>
    ''' The setters of these four properties lowercase the value, so the lowercase literals compared
    ''' against FileName and ProcessCmd match whatever case the caller used. The remote directory,
    ''' and with it the URL path, is lowercased too.
    ''' </summary>
    Public Property ProcessCmd() As String
        Get
            Return _ProcessCmd
        End Get
        Set(ByVal value As String)
            _ProcessCmd = value.ToLower()
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value.ToLower()
        End Set
    End Property
    Public Property FileRemoteDirectory() As String
        Get
            Return _FileRemoteDirectory
        End Get
        Set(ByVal value As String)
            _FileRemoteDirectory = value.ToLower()
        End Set
    End Property
    Public Property FileLocalDirectory() As String
        Get
            Return _FileLocalDirectory
        End Get
        Set(ByVal value As String)
            _FileLocalDirectory = value.ToLower()
        End Set
    End Property
    Public ReadOnly Property FileLocalFullName() As String
        Get
            Return (IO.Path.Combine(_FileLocalDirectory, _FileName))
        End Get
    End Property
    ''' <summary>
    ''' Path.Combine joins with a backslash on Windows, and the Replace turns it into a URL slash.
    ''' For example, "site/docs" and "guide.pdf" become "site/docs\guide.pdf" and then
    ''' "site/docs/guide.pdf".
    ''' </summary>
    Public ReadOnly Property FileRemoteFullName() As String
        Get
            Return (IO.Path.Combine(_FileRemoteDirectory, _FileName)).Replace("\", "/")
        End Get
    End Property

    ''' <summary>
    ''' Runs on the UI thread at the end of a worker run. cancelled is True after a failed request
    ''' or a user cancel. For a document, any exception while unpacking ends as Cancelled instead of
    ''' reaching the worker.
    ''' </summary>
    Public Sub DownloadComplete(ByVal cancelled As Boolean)
        Me.Text = "ZalnoNia - Download Complete - Create and Save PDF"
        Application.DoEvents()

        Dim listitems() As String
        If cancelled Then
            _Cancelled = True
        Else
            Try
                Dim swFileLoad As New Stopwatch
                swFileLoad.Start()

                pbDownloadProgress.Value = 0
                Application.DoEvents()
                ' The worker saves the checksums list as it is, so only other files are unpacked
                ' here.
                If Not Me.FileName.Contains("checksums") Then
                    'only unzip if not checksums file
                    listitems = IO.File.ReadAllLines(IO.Path.Combine(Me.FileLocalDirectory, "checksums.txt"))

                    For Each line As String In listitems
                        Dim parts() As String = line.Split("|"c)
                        ' The first line with at least three fields whose name field contains
                        ' FileName drives the unpacking. Its name plus ".qzip" must be the file
                        ' the worker wrote, and its third field is the size. If no line matches,
                        ' the download stays on disk untouched.
                        If parts.GetUpperBound(0) > 1 AndAlso parts(0).ToLower.Contains(Me.FileName) Then
                            pbDownloadProgress.Value = 5
                            Application.DoEvents()
                            Try
                                ' All three names derived from the entry must resolve inside the
                                ' local directory. If any would escape it, Exit Try skips reading,
                                ' writing and deleting, and the loop still ends as if it were
                                ' done.
                                If Not (StaysInLocalDirectory(parts(0) & ".qzip") AndAlso
                                        StaysInLocalDirectory(GetDocID(parts(0))) AndAlso
                                        StaysInLocalDirectory(GetDocID(parts(0)) & IO.Path.GetExtension(parts(0)))) Then
                                    Exit Try
                                End If
                                Dim bytes As Byte() = New Byte() {}
                                Dim fs As New IO.FileStream(IO.Path.Combine(Me.FileLocalDirectory, parts(0)) & ".qzip", IO.FileMode.Open, IO.FileAccess.Read)
                                Dim br As New IO.BinaryReader(fs)
                                bytes = br.ReadBytes(CType(fs.Length, Integer))
                                br.Close()
                                fs.Close()

                                pbDownloadProgress.Value = 35
                                Application.DoEvents()

                                ' A third field that is not a whole number throws here; the
                                ' rethrow below sends it to the outer Catch, which sets Cancelled.
                                Dim intTheSize As Integer = CType(parts(2), Integer)
                                Dim compressor As New TELTANORSystem.GUI.Controls.QZIPandMD5
                                ' After this call, the same array is written out below.
                                compressor.DeCompressBytes(bytes, intTheSize, Nothing)

                                pbDownloadProgress.Value = 85
                                Application.DoEvents()

                                ' Help lists are written under the name GetDocID gives for the
                                ' entry, with no extension added. Documents get their ID plus the
                                ' entry's extension, which is the path ProcessFile checks and
                                ' hashes.
                                If Me.FileName.Contains("helpptag") Or Me.FileName.Contains("helpqss") Or Me.FileName.Contains("helpmd") Or Me.FileName.Contains("helpdate") Then
                                    fs = New IO.FileStream(IO.Path.Combine(Me.FileLocalDirectory, GetDocID(parts(0))), IO.FileMode.Create, IO.FileAccess.Write)
                                Else
                                    fs = New IO.FileStream(IO.Path.Combine(Me.FileLocalDirectory, GetDocID(parts(0)) & IO.Path.GetExtension(parts(0))), IO.FileMode.Create, IO.FileAccess.Write)
                                End If


                                Dim bw As New IO.BinaryWriter(fs)
                                bw.Write(bytes)
                                bw.Close()
                                fs.Close()
                                fs = Nothing
                                ' Deleting the ".qzip" leaves only the unpacked file for later
                                ' ProcessFile calls to find.
                                IO.File.Delete(IO.Path.Combine(Me.FileLocalDirectory, parts(0)) & ".qzip")
                            Catch ex As Exception
                                ' No document was written: the outer Catch reports it through Cancelled.
                                Throw
                            End Try
                            pbDownloadProgress.Value = 100
                            Application.DoEvents()
                            Exit For
                        End If
                    Next
                End If 'end of check for not equal to checksums
                swFileLoad.Stop()
                ' This adds seconds rounded to two places to the text ShowMessage last built, e.g.
                ' 1234 ms gives " Processing Time:1.23".
                _LastDocumentDownloadedStatus &= " Processing Time:" & Math.Round((swFileLoad.ElapsedMilliseconds / 1000), 2)
                swFileLoad = Nothing

                ' Only documents reach the help log; the checksums and help lists are not logged.
                If Not Me.FileName.ToLower.Contains("checksum") And
                    Not Me.FileName.ToLower.Contains("helpqss") And
                    Not Me.FileName.ToLower.Contains("helpmd") And
                    Not Me.FileName.ToLower.Contains("helpptag") And
                    Not Me.FileName.ToLower.Contains("helpdate") Then
                    AddToHelpLogFile("Downloaded " & _LastDocumentDownloadedStatus)
                End If
            Catch ex As Exception
                Err.Clear()
                _Cancelled = True
            End Try
        End If

        ' Hiding keeps the window handle, so the same form can run later downloads.
        Me.Hide()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The worker invokes this with running totals. It does nothing unless ShowStatusMessages is
    ''' set, so with messages off the form stays hidden. With messages on, each call rebuilds
    ''' _LastDocumentDownloadedStatus from these arguments.
    ''' </summary>
    Public Sub ShowMessage(ByVal Document As String, ByVal TotalLength As Integer, ByVal TotalRead As Integer, ByVal TotalMilliseconds As Integer, ByVal LargestRead As Integer, ByVal Done As Boolean)
        'Provides status while downloading a file
        If ShowStatusMessages Then
            Me.Visible = True
            Me.Show()
            Me.Focus()

            'Prevent Possible Divide By Zero Error
            If TotalMilliseconds = 0 And Done Then TotalMilliseconds = 1

            'Calculate Percent Downloaded
            Dim intPercent As Integer = 0
            If TotalLength <> 0 And TotalRead <> 0 Then
                ' For example, 50000 of 200000 bytes gives 25. The Integer conversion rounds to
                ' the nearest value, and halves go to the even number.
                intPercent = CType((TotalRead / TotalLength) * 100, Integer)
            End If

            'Show Status Bar Filling Up
            Try
                ' A value outside the bar's range throws and is ignored, so the bar keeps its last
                ' value.
                pbDownloadProgress.Value = intPercent
            Catch ex As Exception

            End Try

            'Show Percent Downloaded on Title Bar
            Try
                Me.Text = "ZalnoNia - Downloading: " & IO.Path.GetFileName(Document) & "  " & intPercent.ToString & "%"
            Catch ex As Exception

            End Try

            'Show  KB of Total KB
            Try
                _LastDocumentDownloadedStatus = "Name:" & Document & " Loaded:" & CType(Math.Round(TotalRead / 1024, 2), String) & "/" & CType(Math.Round(TotalLength / 1024, 2), String) & "KB"
                lblDownloaded.Text = "Loaded: " & CType(Math.Round(TotalRead / 1024, 2), String) & " KB of " & CType(Math.Round(TotalLength / 1024, 2), String) & "KB (" & intPercent & "%) "
            Catch ex As Exception

            End Try

            'Show Download Speed Rate
            If LargestRead = 0 Then
                lblDownloaded.Text &= "  Speed: calculating..."
            Else
                ' Speed is KB read divided by elapsed seconds, e.g. 204800 bytes in 2000 ms gives
                ' 200 / 2 = 100 KB/s. A LargestRead of zero means nothing has been read yet, so no
                ' speed is shown.
                _LastDocumentDownloadedStatus &= " Speed:" & CType(Math.Round((TotalRead / 1024) / (TotalMilliseconds / 1000), 2), String) & "KB/s Seconds:" & CType(Math.Round(TotalMilliseconds / 1000, 2), String)
                Dim strAdd As String = ""
                If Done Then strAdd = "   Downloaded - PROCESSING..."

                lblDownloaded.Text &= "  Speed: " & CType(Math.Round((TotalRead / 1024) / (TotalMilliseconds / 1000), 2), String) & " KB/s Seconds:" & CType(Math.Round(TotalMilliseconds / 1000, 2), String) & strAdd
            End If
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Resolves relativeName against the local directory, or "." when that is blank, and reports
    ''' whether the result stays under it, ignoring case. The base gets exactly one trailing
    ''' separator, so "c:\docs2" does not pass as inside "c:\docs". For example, "..\x" against
    ''' "c:\docs" resolves to "c:\x" and gives False.
    ''' </summary>
    Private Function StaysInLocalDirectory(ByVal relativeName As String) As Boolean
        Dim baseDir As String = If(Me.FileLocalDirectory.Trim.Length = 0, ".", Me.FileLocalDirectory)
        Dim fullBase As String = IO.Path.GetFullPath(baseDir).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Dim fullPath As String = IO.Path.GetFullPath(IO.Path.Combine(fullBase, relativeName))
        Return fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The checksums and help lists map to themselves. Otherwise, the first _HELPDOCS entry of the
    ''' Doc line type whose FileLocation contains the name, ignoring case and edge spaces, gives its
    ''' MY_ID, trimmed and lowercased. With no match, the name comes back unchanged.
    ''' </summary>
    Private Function GetDocID(ByVal truename As String) As String
        If truename.Contains("checksums.txt") Or truename.Contains("helpptag.txt") Or truename.Contains("helpqss.txt") Or truename.Contains("helpmd.txt") Or truename.Contains("helpdate.txt") Then
            Return truename
        End If
        For intCtr As Integer = 0 To _HELPDOCS.Count - 1
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(intCtr).Line_Type, TELTANORSystem.clsDocumentProcessing.DocLineType.Doc) AndAlso _HELPDOCS.Docs(intCtr).FileLocation.Trim.ToLower.Contains(truename.Trim.ToLower) Then
                Return _HELPDOCS.Docs(intCtr).MY_ID.Trim.ToLower
            End If
        Next
        Return truename
    End Function

    ''' <summary>
    ''' Runs on the worker thread. The checksums list is requested plainly and anything else with
    ''' ".qzip" appended. A failed request or a cancel ends in DownloadComplete(True), and a full
    ''' read ends in DownloadComplete(False).
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'Save Last Document Downloaded and Its Details
        Dim intTotalLength As Integer = 0
        Dim strExtension As String = ".qzip"
        Dim objHTTPWebResponse As System.Net.HttpWebResponse = Nothing
        Dim objHTTPWebRequest As System.Net.HttpWebRequest
        Dim intTotalRead As Integer
        Dim swFileLoad As New Stopwatch
        Dim intReadings As Integer = 0
        ' Indices 0 to 100000 give 100001 bytes, the count each Read asks for.
        Dim bytBuffer(100000) As Byte
        Dim intBytesRead As Integer = 0
        Dim blnFailure As Boolean = False

        Dim objDelegate As New ShowMessageSafe(AddressOf Me.ShowMessage)

        swFileLoad.Start()
        Me.Invoke(objDelegate, "", intTotalLength, 0, 0, 0, False)
        EntryPoint.WriteLog("BackgroundWorker1_DoWork - 1 - start file:" & Me.FileRemoteFullName.ToLower)
        Try
            If Me.FileRemoteFullName.ToLower.Contains("checksums") Then
                objHTTPWebRequest = CType(System.Net.WebRequest.Create(Me.FileRemoteFullName), System.Net.HttpWebRequest) 'Connect to Document
                EntryPoint.WriteLog("BackgroundWorker1_DoWork - 2A - therequest created")
            Else
                objHTTPWebRequest = CType(System.Net.WebRequest.Create(Me.FileRemoteFullName & ".qzip"), System.Net.HttpWebRequest) 'Connect to Document
                EntryPoint.WriteLog("BackgroundWorker1_DoWork - 2B - therequest created")
            End If

            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 3 - before proxy setup")
            ' When the request has a proxy, it is replaced by the system default proxy, and both
            ' the request and the proxy use the current user's default credentials. The resolved
            ' proxy address is only logged.
            Dim proxy = objHTTPWebRequest.Proxy
            If proxy IsNot Nothing Then
                Dim proxyURI As String = proxy.GetProxy(objHTTPWebRequest.RequestUri).ToString()
                EntryPoint.WriteLog("BackgroundWorker1_DoWork - 3A - after proxyuri setup proxyuri:" & proxyURI)
                objHTTPWebRequest.UseDefaultCredentials = True
                objHTTPWebRequest.Proxy = System.Net.WebRequest.DefaultWebProxy
                objHTTPWebRequest.Credentials = System.Net.CredentialCache.DefaultCredentials
                objHTTPWebRequest.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            End If

            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 3B - after proxy setup")
            ' NoCacheNoStore sends every request to the server and keeps the response out of the
            ' cache, so a changed list or document is fetched fresh.
            Dim reqPolicy As New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 4 - after RequestCachePolicy")
            objHTTPWebRequest.CachePolicy = reqPolicy
            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 5 - after set CachePolicy")
            ' 7000 ms bounds the wait for GetResponse; a timeout throws and takes the failure path
            ' below.
            objHTTPWebRequest.Timeout = 7000
            objHTTPWebResponse = CType(objHTTPWebRequest.GetResponse(), System.Net.HttpWebResponse)
            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 6 - after CType(theRequest.GetResponse, HttpWebResponse)")
        Catch ex As Exception
            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 7 - failed ex err:" & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ex.Message))
            blnFailure = True
            Try
                If Me.FileRemoteFullName.ToLower.Contains("checksums") Then
                    AddToHelpLogFile("HELPDISABLED Name:" & FileRemoteFullName & " MSG:" & ex.Message)
                Else
                    AddToHelpLogFile("FILEREADERROR Name:" & FileRemoteFullName & ".qzip" & " MSG:" & ex.Message)
                End If
            Catch ex2 As Exception
            End Try
            ' A failing list turns help off through __HELP_GOOD_TO_GO without a dialog; a failing
            ' document shows the dialog instead.
            If Me.FileRemoteFullName.ToLower.Contains("checksums") Or
             Me.FileRemoteFullName.ToLower.Contains("helpqss") Or
             Me.FileRemoteFullName.ToLower.Contains("helpmd") Or
             Me.FileRemoteFullName.ToLower.Contains("helpptag") Or
             Me.FileRemoteFullName.ToLower.Contains("helpdate") Then
                EntryPoint.WriteLog("BackgroundWorker1_DoWork - 8 - failed file name:" & Me.FileRemoteFullName.ToLower)
                __HELP_GOOD_TO_GO = False
            Else
                'Capture Error Here and Write It Out
                MessageBox.Show("An error occurred while downloading file. Possible causes:" & vbCrLf &
                                "1) Error from program:" & ex.Message & vbCrLf &
                                "2) File doesn't exist:" & vbCrLf & Me.FileRemoteFullName & ".qzip" & vbCrLf &
                                "3) Your network blocks the URL or 'site':" & IO.Path.GetDirectoryName(Me.FileRemoteFullName) & vbCrLf &
                                "4) Your network blocks the 'qzip' file extension" & vbCrLf &
                                "5) Remote server error",
                                "ZalnoNia - Error Downloading File - Try again",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1,
                                "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore",
                                750,
                                Nothing,
                                ContentAlignment.TopLeft)

            End If
        End Try

        If blnFailure Then
            EntryPoint.WriteLog("BackgroundWorker1_DoWork - 9 - failed")
            Dim objCancel As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Application.DoEvents()
            Me.Invoke(objCancel, True)
            Exit Sub
        End If

        EntryPoint.WriteLog("BackgroundWorker1_DoWork - 10 - ok file:" & Me.FileRemoteFullName.ToLower)
        ' ContentLength is -1 when the server sends no length. Then TotalLength <= TotalRead holds
        ' from the first read, so progress is reported after every read with Done set.
        intTotalLength = CType(objHTTPWebResponse.ContentLength, Integer)
        Me.Invoke(objDelegate, "", intTotalLength, 0, 0, 0, False)
        EntryPoint.WriteLog("BackgroundWorker1_DoWork - 10 - length:" & intTotalLength.ToString)

        ' The checksums list is saved without ".qzip", matching the request above and the read in
        ' GoodFileHash. Other files keep the suffix for DownloadComplete.
        If Me.FileRemoteFullName.ToLower.Contains("checksums") Then strExtension = ""
        Dim objFileStream As New IO.FileStream(Me.FileLocalFullName & strExtension, IO.FileMode.Create) 'Create the File
        Dim largestResponse = 0
        ' A failed read still closes the response and the file before the error goes on.
        Try
            Do 'Repeat the following code until we have completely downloaded the file

                ' btnCancel_Click sets CancellationPending. It is checked before each read, so a
                ' cancel takes effect after the current chunk.
                If (BackgroundWorker1.CancellationPending) Then
                    Exit Do
                Else
                    intBytesRead = objHTTPWebResponse.GetResponseStream.Read(bytBuffer, 0, 100001) 'Read bytes from the file
                    intTotalRead += intBytesRead
                    If intBytesRead > largestResponse Then
                        largestResponse = intBytesRead
                    End If
                    If intBytesRead > 0 Then objFileStream.Write(bytBuffer, 0, intBytesRead) 'Write the bytes in the buffer to file if any have been read in
                    intReadings += 1 'Increment count of readings so we know how frequently to update the progress bar
                    'Only show progress bar every 10 readings or more to reduce lag, unless done
                    If (intReadings >= 10 And swFileLoad.ElapsedMilliseconds > 0) Or intTotalLength <= intTotalRead Then
                        Me.Invoke(objDelegate, GetDocID(_FileName) & IO.Path.GetExtension(_FileName), intTotalLength, intTotalRead, CInt(swFileLoad.ElapsedMilliseconds), largestResponse, intTotalLength <= intTotalRead)
                        intReadings = 0
                    End If
                End If

                EntryPoint.WriteLog("BackgroundWorker1_DoWork - 11 - length>" & intTotalLength.ToString & "<bytesread>" & intBytesRead.ToString & "<Total Read>" & intTotalRead.ToString & "<LargestRead>" & largestResponse.ToString & "<readings>" & intReadings.ToString)
            Loop While (intBytesRead <> 0)
        Finally
            ' This also runs when a read or write throws, so the stream and the local file are
            ' closed before the error leaves the worker.
            objHTTPWebResponse.GetResponseStream.Close()
            objFileStream.Close()
        End Try

        'Clean up Connections
        objHTTPWebResponse = Nothing
        objHTTPWebRequest = Nothing

        'Clean up files
        swFileLoad.Stop()
        swFileLoad = Nothing
        objFileStream = Nothing
        EntryPoint.WriteLog("BackgroundWorker1_DoWork - 12 COMPLETE")

        ' A cancel deletes the partial file and reports True; otherwise DownloadComplete(False)
        ' goes on to unpack.
        If (BackgroundWorker1.CancellationPending) Then
            IO.File.Delete(Me.FileLocalFullName & strExtension)
            Dim objCancel As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(objCancel, True)
            Exit Sub
        Else
            Dim objFinish As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(objFinish, False)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        BackgroundWorker1.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs on the first Show. With messages on, the form is centred on the primary working area,
    ''' at least 1 pixel from the top and left. Otherwise it is centred vertically but placed 100
    ''' pixels past the right edge.
    ''' </summary>
    Private Sub frmDocumentProcessing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.ShowStatusMessages Then
            Dim saWorkingRectangle As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            Me.Top = CType(saWorkingRectangle.Height / 2 - Me.Height / 2, Integer)
            Me.Left = CType(saWorkingRectangle.Width / 2 - Me.Width / 2, Integer)
            If Me.Top < 1 Then Me.Top = 1
            If Me.Left < 1 Then Me.Left = 1
        Else
            Dim saWorkingRectangle As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
            Me.Top = CType(saWorkingRectangle.Height / 2 - Me.Height / 2, Integer)
            Me.Left = saWorkingRectangle.Width + 100
        End If
    End Sub

    Private Sub frmDocumentProcessing_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Sizing is checked only for the visible status form in the Normal window state.
        If Me.ShowStatusMessages Then
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                TELTANORSystem.TELTANORNetBase.CoreRoutines.ValidateFormSizing(Me, 737, 113, 0, 0, -1, -1, -1, -1)
            End If
        End If
    End Sub
    Private Sub frmDocumentProcessing_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move

    End Sub
End Class
