' Starts the help application, loads its configuration, and then serves help requests from a
' timer. Main registers exception handlers and server callbacks, requests settings and a
' masterfile, and spins on DoEvents until the two callbacks set their received flags. The
' masterfile callback loads the downloaded help configuration files into the shared document and
' tag lists, and it fills in the survey and access-level globals. A one-second timer then polls
' for help requests, a favorites file and a play-video file. ProcessHelpRequest turns each request
' into showing the main form, a video, a security view, a survey or a downloaded document.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.GUI.GlobalDialogs
Imports TELTANORSystem.ConstantsAndStructures.TELTANORConstants
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.QSSXDSProxy
Imports TELTANORSystem.TELTANORNetBase.TELTANORExceptionManager
Imports TELTANORSystem.GUI.Controls.QSSPDFControlServer
Imports System.Threading
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Module-level fields and the double-underscore globals carry state from startup into the timer
''' and request handlers, so the order of setup in main matters.
''' </summary>
Module EntryPoint
    ''' <summary>
    ''' Set only at the end of _XDSCB_DoneGettingMF; main busy-waits on it, so any path that returns
    ''' from that handler early without setting it would leave main looping forever.
    ''' </summary>
    Private _MasterfilesReceived As Boolean = False

    ''' <summary>
    ''' Polled once a second after startup; its Tick handler is the only place help requests,
    ''' favorites and play-video files are picked up.
    ''' </summary>
    Private WithEvents _TimerHelpRequest As New System.Windows.Forms.Timer

    Friend _mainForm As frmMain
    Friend _TaskInformation As ServerTaskInfo
    Friend _MySocketProxy As TELTANORSocketProxy
    Friend _Records() As String  'XDS Manager records

    ''' <summary>
    ''' Filled by AddUsersec with one entry per non-blank security record, keyed by the record name
    ''' (for example HLPHSD or HLPHSU01) and holding the value padded to 60 characters.
    ''' </summary>
    Friend _SecuritySettings As Dictionary(Of String, String) = New Dictionary(Of String, String)

    ''' <summary>
    ''' Created in main before RegisterXDSCallBack so that its DoneGettingSettings and DoneGettingMF
    ''' events reach the handlers in this module, which release main's wait loops.
    ''' </summary>
    Friend WithEvents _XDSCB As MyXDSCallBack
    Friend WithEvents _SSCB As MyServerStatusCallBack

    ''' <summary>
    ''' Module-level startup helper instance; main itself calls the shared TELTANORStartup members
    ''' directly.
    ''' </summary>
    Friend _TELTANORStartup As New TELTANORStartup

    ''' <summary>
    ''' Logs the exception, then asks in turn whether to report it, whether to show its detail and
    ''' whether to end the process; End is reached only on the last Yes.
    ''' </summary>
    Private Sub TELTANORUnhandledExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        Try
            ' ExceptionObject is not always an Exception; if the cast fails, the outer Catch
            ' swallows it and no dialog is shown.
            Dim exc As Exception = CType(e.ExceptionObject, Exception)
            Dim ExceptionDetail As String = TELTANORExceptionManager.GetExceptionDetail(exc)
            Dim Msg As String = "An exception has occurred in the program. " & vbCrLf & vbCrLf & "Would you like to let TELTANOR know about this?" & vbCrLf & vbCrLf
            TELTANORExceptionManager.LogException(exc, False)
            If MsgBox(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(exc)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & ExceptionDetail & vbCrLf, MsgBoxStyle.Information)
                End If
            End If
            ' Answering No leaves the process running after the failure; any error while showing
            ' these dialogs is discarded by the empty Catch.
            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                End
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog sequence as the unhandled-exception handler, but it takes the exception directly
    ''' from the WinForms thread-exception arguments, so no cast is needed.
    ''' </summary>
    Private Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            Dim exc As Exception = e.Exception
            Dim ExceptionDetail As String = TELTANORExceptionManager.GetExceptionDetail(exc)
            Dim Msg As String = "An exception has occurred in the program. " & vbCrLf & vbCrLf & "Would you like to let TELTANOR know about this?" & vbCrLf & vbCrLf
            TELTANORExceptionManager.LogException(exc, False)
            If MsgBox(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(exc)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbCrLf & vbCrLf & ExceptionDetail & vbCrLf, MsgBoxStyle.Information)
                End If
            End If
            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                End
            End If
        Catch ex As Exception
        End Try
    End Sub

    <STAThread()> _
    Public Sub main(ByVal cmdArgs() As String)
        '
        'Start App
        '
        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf TELTANORExceptionManager.TELTANORUnhandledApplicationExceptionHandler
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf TELTANORExceptionManager.TELTANORThreadExceptionHandler
        'Instant callback handler for XDS
        _XDSCB = New MyXDSCallBack
        _SSCB = New MyServerStatusCallBack

        _mainForm = New frmMain
        CmdLineDictionary.Add("PORT", GetTELTANORStringRes("PORT"))
        CmdLineDictionary.Add("SID", GetTELTANORStringRes("SID"))

        'Register mainform and terminator
        TELTANORClass.RegisterMainForm(_mainForm)
        TELTANORGlobal.RegisterTerminator(_mainForm)
        TELTANORGlobal.RegisterXDSCallBack(_XDSCB)
        TELTANORGlobal.RegisterClientServerStatusCallBack(_SSCB)


        'Look for hide control in incoming cmd flags
        Dim RunButHide As Boolean = False
        ' The flag is found anywhere in the space-joined arguments, case-insensitively, so an
        ' argument such as LoadHide or one that merely contains that text also turns hiding on.
        If cmdArgs.Length > 0 Then
            If Join(cmdArgs, " ").ToLower.Contains("loadhide") = True Then
                RunButHide = True
            End If
        End If

        TELTANORGlobal.ApplicationFriendlyName = "ZalnoNia"
        TELTANORStartup.TELTANORStartUp(False, 9, -1)
        WriteLog("EntryPoint - program Started")
        WriteLog("EntryPoint - args>" & Join(cmdArgs, " "))
        TELTANORStartup.SetupQCC()

        ' Identifies this process to the server framework as application, module and task before
        ' any server requests are made.
        With _TaskInformation
            .Task_App = "QSYS"
            .Task_Module = "QCC"
            .Task_Task = "XDS"
        End With

        System.Windows.Forms.Application.DoEvents()
        'Get this programs servers for password' - overriding global USERSEC / server list
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "QSYS", "ZalnoNia", "GENERAL", Nothing, False, False)
        ' Blocks startup until _XDSCB_DoneGettingSettings sets __SettingsReceived; DoEvents keeps
        ' the message pump running so that the callback can arrive on this thread.
        While __SettingsReceived = False
            System.Windows.Forms.Application.DoEvents()
        End While
        ' The setting key is looked up in lower case; if the GENERAL section has no such value,
        ' the existing _DefaultDocumentURL is passed back unchanged.
        _DefaultDocumentURL = QSSXDSProxy.SettingValue("GENERAL", "DocumentURL".ToLower, _DefaultDocumentURL)

        ' Must run after the settings wait so that user security values are requested against the
        ' program's own server list.
        GetUsersecSecurity()

        ' LoadMasterFiles only queues the request; the real loading happens in
        ' _XDSCB_DoneGettingMF, and the loop below waits until that handler sets
        ' _MasterfilesReceived.
        LoadMasterFiles()
        System.Windows.Forms.Application.DoEvents()
        While _MasterfilesReceived = False
            System.Windows.Forms.Application.DoEvents()
        End While
        System.Windows.Forms.Application.DoEvents()

        ' The timer is started only after all help configuration has loaded, so that its first
        ' request never sees half-filled document lists.
        _TimerHelpRequest.Interval = 1000
        _TimerHelpRequest.Enabled = True

        WriteLog("EntryPoint - before app run")
        If __HELP_GOOD_TO_GO = True Then
            WriteLog("EntryPoint - __HELP_GOOD_TO_GO")
            Try
                ' If the Acrobat check throws, the Catch below records that no Adobe reader is
                ' available, and the viewer setting is left as it was.
                __Adobe_Found = TELTANORSystem.GUI.Controls.QSSPDFControlServer.IsAcrobatInstalled()
                ' When the built-in reader is already selected, only a log line is written; when
                ' the classic viewer is selected but Acrobat is missing, the setting is switched
                ' to the built-in reader.
                If My.Settings.UseClassicViewer2 = False Then
                    AddToHelpLogFile("UseQSSPDFReader ")
                Else
                    If __Adobe_Found = False Then
                        AddToHelpLogFile("NOAdobeReader ")
                        My.Settings.UseClassicViewer2 = False
                        AddToHelpLogFile("UseQSSPDFReader ")
                    End If
                End If
            Catch ex As Exception
                AddToHelpLogFile("NOAdobeReader ")
            End Try


            ' The reader, video viewer and media player forms are created once here and reused by
            ' every later help request.
            _PDFReaderAll = New TELTANORSystem.frmHelpReader(_mainForm, _mainForm.mnuReturnToReaderWindow, _HELPPTAG)
            _VideoViewer = New TELTANORSystem.frmVideo(_mainForm)
            _VideoMPlayer = New TELTANORSystem.frmVideomPlayer(_mainForm)
            ' A pending survey must be visible, so it cancels a loadhide start.
            If __ShowSURVEY = True And RunButHide = True Then
                WriteLog("EntryPoint - loadhide turned off because show survey")
                RunButHide = False
            End If
            ' Both branches run the same main form; the hide case differs only in setting
            ' _MainFormHide, which other code reads when the form is shown.
            If RunButHide = True Then
                WriteLog("EntryPoint - loadhide - just run app no mainform")
                _MainFormHide = True
                Application.Run(_mainForm)
            Else
                WriteLog("EntryPoint - show mainform")
                Application.Run(_mainForm)
            End If
        Else
            WriteLog("EntryPoint - help NOT good to go - just run app no mainform")
            ' Without usable help files, a bare message loop keeps the process and its timer alive
            ' without creating the main window.
            System.Windows.Forms.Application.Run()
        End If
    End Sub


    ''' <summary>
    ''' Requests five families of security records (HSD, HSU, HSV, HSG, HSP), each numbered from 00
    ''' up to 99, and stops a family at its first blank record after 00.
    ''' </summary>
    Private Sub GetUsersecSecurity()
        Dim ctr As Integer

        'Get Usersec Security levels

        'Get Usersec HELP - HSDxx Data overrides
        For ctr = 0 To 99
            ' Setting ctr to 100 ends the For loop, because Next raises it past 99. Entry 00 is
            ' always requested even when blank, so a family with a blank 00 still has 01 checked.
            ' For example, 00 and 01 hold values and 02 is blank, so the loop stops after 02.
            If AddUsersec("HLPHSD" & String.Format("{0:00}", ctr)).Trim.Length < 1 And ctr > 0 Then ctr = 100
        Next

        'Get Usersec HELP - HSU Data access levels 
        For ctr = 0 To 99
            If AddUsersec("HLPHSU" & String.Format("{0:00}", ctr)).Trim.Length < 1 And ctr > 0 Then
                ctr = 100
            End If
        Next
        'Get Usersec HELP - HSV Data access levels 
        For ctr = 0 To 99
            If AddUsersec("HLPHSV" & String.Format("{0:00}", ctr)).Trim.Length < 1 And ctr > 0 Then
                ctr = 100
            End If
        Next
        'Get Usersec HELP - HSG Data access levels 
        For ctr = 0 To 99
            If AddUsersec("HLPHSG" & String.Format("{0:00}", ctr)).Trim.Length < 1 And ctr > 0 Then
                ctr = 100
            End If
        Next

        'Get Usersec HELP - HSP Data access levels 
        For ctr = 0 To 99
            If AddUsersec("HLPHSP" & String.Format("{0:00}", ctr)).Trim.Length < 1 And ctr > 0 Then
                ctr = 100
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fetches one security record by name, stores it in _SecuritySettings when it is not blank,
    ''' and returns the padded value so that the caller can test for blank.
    ''' </summary>
    Private Function AddUsersec(ByVal Name As String) As String

        ' Any name containing 00 is cut to its first six characters, so HLPHSD00 is requested and
        ' stored as HLPHSD.
        If Name.Contains("00") = True Then Name = Name.Substring(0, 6)

        Dim sec As String = TELTANORClass.ProcessRequestForUSERSEC(Name, 1, 70)
        ' Padding to 60 characters gives callers a fixed width whatever length the server
        ' returned.
        sec = sec.PadRight(60)

        'Watch for differences between HSD and HSU - default value <" "> from Pass1 can override
        ' user defined values in Pass2 - IE, HSD does not have a definition for a variable but HSU does
        If sec.Trim.Length > 0 Then
            ' Dictionary.Add throws ArgumentException for a name that is already present, so each
            ' record name can be added only once per run.
            _SecuritySettings.Add(Name, sec)
        End If
        Return sec
    End Function

    ''' <summary>
    ''' GetUpperBound(0) + 1 equals the number of matching processes, and it is 0 for an empty
    ''' array; if the lookup throws, the result is 0.
    ''' </summary>
    Public Function ProcessesRunning(ByVal ProcessName As String) As Integer
        Try
            Return Process.GetProcessesByName(ProcessName).GetUpperBound(0) + 1
        Catch
            Return 0
        End Try
    End Function

    Friend Sub ShowAbout()
        TELTANORAbout.LaunchAbout()
    End Sub

    ''' <summary>
    ''' Pumps messages until the flag passed by reference becomes True, so it returns only True and
    ''' can wait forever if the flag never changes.
    ''' </summary>
    Friend Function ServerResponse(ByRef BooToCheckFor As Boolean) As Boolean
        'Wait for Server to respond
        While BooToCheckFor = False
            System.Windows.Forms.Application.DoEvents()
        End While
        Return True
    End Function

    ''' <summary>
    ''' Queues the HELPCUST masterfile and sends the request; completion is signalled through the
    ''' DoneGettingMF event.
    ''' </summary>
    Private Sub LoadMasterFiles()
        'Get masterfile 
        '
        ADDMF("QSSCUSTM.HELPCUST", " ")
        GetRequestedMF()
    End Sub

    ''' <summary>
    ''' Runs when the requested masterfile has arrived. It loads configuration files first, then the
    ''' metadata and date lists, then the customer records, and finally releases main's wait loop.
    ''' </summary>
    Private Sub _XDSCB_DoneGettingMF(ByVal sender As Object) Handles _XDSCB.DoneGettingMF
        Dim _MyHLTCust As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

        System.Windows.Forms.Application.DoEvents()
        WriteLog("_XDSCB_DoneGettingMF  - start")

        Dim _newUsersec As New QSSCUSTM.USERSEC256

        ' LoadHelpConfig must run first because it downloads or checks the help text files that
        ' the following loads read.
        LoadHelpConfig() 'Loads the Help Configuration files to access account and audits for documents

        ' A configuration error clears every downloaded document so that the next start has to
        ' download fresh copies, and then it ends the process.
        If _HELPDOCS.Document_Had_Error_Loading = True Then
            MsgBox("Error: Help found a problem with the Document Configuration files.  Help will now clear the files and exit.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error:Help - Loading Config files")
            ClearAllDocuments()
            End
        End If
        LoadMetaDataMenu()
        LoadDocFileDates()

        ' Without usable help files, the latest-changes file and the customer records are skipped,
        ' but _MasterfilesReceived is still set so that main can continue.
        If __HELP_GOOD_TO_GO = True Then
            CreateNewVideoandDocumentsFile()

            'GET HELPCUST info
            _MyHLTCust.Clear()

            SetupMF("QSSCUSTM.HELPCUST", "HELPCUST", _MyHLTCust, "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "")

            ' Converts the retrieved masterfile rows into a dictionary of USERSEC256 records that
            ' is walked below.
            _HELPCUST = ReturnMFAsObjectDictionary(_MyHLTCust, New QSSCUSTM.USERSEC256, ServerDataType)

            For Each item As KeyValuePair(Of String, TELTANORNetBase.IMasterfileRetriever) In _HELPCUST
                _newUsersec = CType(item.Value, QSSCUSTM.USERSEC256)

                ' Records with an empty Program or one starting with a space or semicolon are
                ' skipped, matching the blank and comment rules used for the text files.
                If _newUsersec.Program.Length < 1 Or _newUsersec.Program.PadRight(1).Substring(0, 1) = " " Or _newUsersec.Program.PadRight(1).Substring(0, 1) = ";" Then
                    'Do Nothing
                Else
                    ' Builds a fixed 256-character line from Program cut or padded to 8 characters
                    ' plus Parms cut or padded to 248. For example, Program ABC becomes ABC
                    ' followed by five spaces, and then the parameters follow.
                    _HELPDOCS.Add((_newUsersec.Program.PadRight(8).Substring(0, 8) & _newUsersec.Parms.PadRight(248).Substring(0, 248)).PadRight(256).Substring(0, 256), _DefaultDocumentURL)

                    ' Stops at the first record that sets the load error, so the check below can
                    ' clear the documents and end the process.
                    If _HELPDOCS.Document_Had_Error_Loading = True Then
                        Exit For
                    End If
                End If
            Next

            If _HELPDOCS.Document_Had_Error_Loading = True Then
                MsgBox("Error: Help found a problem with the Document Configuration files.  Help will now clear the files and exit.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error:Help - Loading Config files")
                ClearAllDocuments()
                End
            End If
        End If
        ' Setting this flag releases the wait loop in main.
        _MasterfilesReceived = True
        WriteLog("_XDSCB_DoneGettingMF  - end")
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Deletes every top-level file in the docs folder; a file that cannot be deleted is skipped
    ''' and the rest are still tried.
    ''' </summary>
    Public Sub ClearAllDocuments()
        ' delete all files in folder

        'Get Doc directory path
        Dim FolderName As String = TELTANORPathDataRoot & "\docs\"
        ' GetFiles throws if the folder does not exist, and nothing here catches that.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
            Try
                System.IO.File.Delete(foundFile)
            Catch ex As Exception
                'Continue to next file with error
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds __HELPDATE_RAW as entries of the form date|filename from helpdate.txt, which
    ''' GetHelpFileDate later searches.
    ''' </summary>
    Private Sub LoadDocFileDates()
        Try
            ' The array starts with one empty slot that is filled by the first entry and grown for
            ' each entry after it; with no matching lines, it stays a single empty slot.
            __HELPDATE_RAW = New String(0) {}
            Dim filename As String = TELTANORPathDataRoot & "\Docs\" & "helpdate.txt"
            If File.Exists(filename) Then
                For Each Line As String In File.ReadAllLines(filename)
                    'EX> ZPP_Server_Logs.pdf
                    If Line.ToLower.Contains("pdf") = True And Line.ToLower.Contains("qzip") = False Then
                        ' Scans backward from the first pdf to the nearest space, so the file name
                        ' is the text between that space and the end of pdf; a line with no space
                        ' before pdf adds nothing.
                        For j As Integer = Line.ToLower.IndexOf("pdf") To 0 Step -1
                            If Line.Substring(j, 1) = " " Then
                                ' The Try surrounds the whole loop, so a line shorter than ten
                                ' characters throws in Substring and silently ends reading of the
                                ' remaining lines.
                                If __HELPDATE_RAW(0) <> Nothing Then ReDim Preserve __HELPDATE_RAW(__HELPDATE_RAW.GetUpperBound(0) + 1)
                                ' The first ten characters are taken as the date. For example, in
                                ' a line holding ten date characters, a space and a.pdf, pdf is at
                                ' index 13 and the space at 10, so Substring(11, 5) gives a.pdf.
                                __HELPDATE_RAW(__HELPDATE_RAW.GetUpperBound(0)) = Line.Substring(0, 10) & "|" & Line.Substring(j + 1, Line.ToLower.IndexOf("pdf") + 2 - j)
                                Exit For
                            End If
                        Next


                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the non-blank, non-comment lines of helpmd.txt into _HELPMD_RAW, each padded to 300
    ''' characters.
    ''' </summary>
    Private Sub LoadMetaDataMenu()

        Try
            Dim filename As String = TELTANORPathDataRoot & "\Docs\" & "helpmd.txt"

            ' The file is read before the array is reset, so a missing or unreadable file leaves
            ' the previous contents of _HELPMD_RAW in place.
            Dim lines() As String = File.ReadAllLines(filename)
            _HELPMD_RAW = New String(0) {}

            For Each line In lines
                ' A line is skipped when its first non-space character is a semicolon or when it
                ' is empty, because padding an empty trimmed line makes its first character a
                ' space.
                If line.Trim.PadRight(100).Substring(0, 1) = " " Or line.Trim.PadRight(100).Substring(0, 1) = ";" Then
                    'Do nothing
                Else
                    If _HELPMD_RAW(0) <> Nothing Then ReDim Preserve _HELPMD_RAW(_HELPMD_RAW.GetUpperBound(0) + 1)
                    _HELPMD_RAW(_HELPMD_RAW.GetUpperBound(0)) = line.PadRight(300)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the date text of the first entry whose file name appears in the given path,
    ''' comparing without case.
    ''' </summary>
    Public Function GetHelpFileDate(ByVal filename As String) As String
        For Each Line As String In __HELPDATE_RAW
            Dim vData As String() = Split(Line, "|")
            ' IndexOf must be greater than 0, so a path that begins with the stored name does not
            ' match; a full path such as host/dir/a.pdf does.
            If filename.ToLower.IndexOf(vData(1).ToLower) > 0 Then
                Return vData(0)
            End If
        Next
        ' A fixed fallback date is returned when no entry matches, so callers always receive a
        ' parseable date string.
        Return "01/01/2012"
    End Function

    ''' <summary>
    ''' Decides whether to download the five help text files, falls back to local copies if
    ''' downloads fail, and then loads tags, documents, surveys and the program-link table from
    ''' them.
    ''' </summary>
    Private Sub LoadHelpConfig()

        WriteLog("LoadHelpConfig - start")
        ' Downloads default to on, and only the all-fresh check below turns them off.
        Dim DoDownloads As Boolean = True

        'cHECK checksum and if newer download new files
        If File.Exists(TELTANORPathDataRoot & "\docs\" & "checksums.txt") = True And
                File.Exists(TELTANORPathDataRoot & "\docs\" & "helpptag.txt") = True And
                File.Exists(TELTANORPathDataRoot & "\docs\" & "helpqss.txt") = True And
                File.Exists(TELTANORPathDataRoot & "\docs\" & "helpmd.txt") = True And
                File.Exists(TELTANORPathDataRoot & "\docs\" & "helpdate.txt") = True Then
            ' Downloads are skipped only when all five files exist and were all last written today.
            If File.GetLastWriteTime(TELTANORPathDataRoot & "\docs\" & "checksums.txt").Date = Today Then
                If File.GetLastWriteTime(TELTANORPathDataRoot & "\docs\" & "helpptag.txt").Date = Today Then
                    If File.GetLastWriteTime(TELTANORPathDataRoot & "\docs\" & "helpqss.txt").Date = Today Then
                        If File.GetLastWriteTime(TELTANORPathDataRoot & "\docs\" & "helpmd.txt").Date = Today Then
                            If File.GetLastWriteTime(TELTANORPathDataRoot & "\docs\" & "helpdate.txt").Date = Today Then
                                DoDownloads = False
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' In debug mode, the user overrides the decision either way.
        If __CheckForDocErrors = True Then
            If DoDownloads = True Then
                DoDownloads = (MsgBox("(Debug mode) New files found.  Load them?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Found new files") = MsgBoxResult.Yes)
            Else
                DoDownloads = (MsgBox("(Debug mode) No new files found.  Load them anyway?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Load files") = MsgBoxResult.Yes)
            End If
        End If

        ' Each later file is fetched only while __HELP_GOOD_TO_GO is still True, so once that flag
        ' is false the remaining downloads are skipped.
        If DoDownloads = True Then
            Dim docProcess As New frmDocumentProcessing

            'Download main help data files need to start
            docProcess.ProcessFile("checksums.txt", TELTANORPathDataRoot & "\docs\", "https://" & _DefaultDocumentURL, "getdoc", False)

            If __HELP_GOOD_TO_GO = True Then 'First time through there is no need to try to compare & download files
                docProcess.ProcessFile("helpptag.txt", TELTANORPathDataRoot & "\docs\", "https://" & _DefaultDocumentURL, "getdoc", False)

                'downloading main help data files does not compare checksums since these need to be !=
                If __HELP_GOOD_TO_GO = True Then
                    docProcess.ProcessFile("helpqss.txt", TELTANORPathDataRoot & "\docs\", "https://" & _DefaultDocumentURL, "getdoc", False)

                    If __HELP_GOOD_TO_GO = True Then
                        docProcess.ProcessFile("helpmd.txt", TELTANORPathDataRoot & "\docs\", "https://" & _DefaultDocumentURL, "getdoc", False)
                        docProcess.ProcessFile("helpdate.txt", TELTANORPathDataRoot & "\docs\", "https://" & _DefaultDocumentURL, "getdoc", False)
                    End If
                End If
            End If
            docProcess = Nothing

            'If no web access then we can still try to run help with the local files.  
            '   So instead of throwing a critical error end program we should see if local files exist
            '   This simple logic checks for the files on each Entrance to ZalnoNia
            '
            If __HELP_GOOD_TO_GO = False Then
                'Do a simple check file existance then go good to go.
                If File.Exists(TELTANORPathDataRoot & "\docs\" & "checksums.txt") = True And
                        File.Exists(TELTANORPathDataRoot & "\docs\" & "helpptag.txt") = True And
                        File.Exists(TELTANORPathDataRoot & "\docs\" & "helpqss.txt") = True And
                        File.Exists(TELTANORPathDataRoot & "\docs\" & "helpmd.txt") = True And
                        File.Exists(TELTANORPathDataRoot & "\docs\" & "helpdate.txt") = True Then
                    ' With all five local files present, help runs from those copies;
                    ' __NO_DOWNLOADS records that the server could not be reached.
                    __HELP_GOOD_TO_GO = True
                    __NO_DOWNLOADS = True
                    MsgBox("Unable to contact Documentation Server at helpfiles.vendor.example.  Only previously downloaded documents will be available.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Only Location Documents available")
                End If
            End If
        End If

        WriteLog("LoadHelpConfig - 2")

        ' Parsing is skipped entirely when help is still not usable, so the tag and document lists
        ' stay as they were.
        If __HELP_GOOD_TO_GO = True Then
            WriteLog("LoadHelpConfig - 3 __HELP_GOOD_TO_GO")
            'Load helpptag.txt
            For Each line In File.ReadAllLines(TELTANORPathDataRoot & "\Docs\" & "helpptag.txt")
                ' A tag line needs non-blank text in its first 30 columns and, in columns 30 to
                ' 41, twelve characters whose trimmed length is 12. The line is stored untrimmed
                ' and padded to 100 characters.
                If line.Trim.PadRight(100).Substring(0, 30).Trim.Length > 0 And line.Trim.PadRight(100).Substring(30, 12).Trim.Length > 11 Then
                    _HELPPTAG.Add(line.PadRight(100))
                End If
            Next

            ' Tags are sorted once after all have been added.
            _HELPPTAG.SortMe()

            'READ INFO FOR DOCUMENT ID AND LOAD INTO _HELPDOCS
            'IDX var desc              doc   enc-01 pdf-01           vids                          06/29/12   1000    0100
            'idf doc id                vids  docs                    vids                   1000

            Try
                ' The read and everything that follows sit in one Try, so a missing helpqss.txt or
                ' any later exception skips the program-link step without any message.
                Dim lines() As String = File.ReadAllLines(TELTANORPathDataRoot & "\Docs\" & "helpqss.txt")

                If lines.GetUpperBound(0) > 0 Then
                    WriteLog("LoadHelpConfig - 3a docs:" & lines.GetUpperBound(0).ToString)
                End If

                ' A tab on any line is reported in a dialog, but loading continues with that line
                ' unchanged.
                For X As Integer = 0 To lines.GetUpperBound(0)
                    If lines(X).Contains(vbTab) = True Then
                        MsgBox(TELTANORPathDataRoot & "\Docs\" & "helpqss.txt" & " contains tab at line:" & X + 1 & "<text30>" & lines(X).PadRight(30).Substring(0, 30), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HelpTELTANOR has errors")
                    End If
                Next

                ' Both survey arrays use the same one-empty-slot pattern as the date list.
                __HELPSURV_RAW = New String(0) {}
                __HELPSURV_DESC_RAW = New String(0) {}

                For Each line As String In lines
                    ' Blank and semicolon-prefixed lines are skipped. Every other line, including
                    ' desc and surv lines, also goes on to the config test and document add below.
                    If line.Trim.PadRight(100).Substring(0, 1) = " " Or line.Trim.PadRight(100).Substring(0, 1) = ";" Then
                        'Do nothing
                    Else
                        ' Lines starting with desc are kept whole, without trailing spaces, as
                        ' survey descriptions.
                        If line.Trim.PadRight(100).Substring(0, 4).ToLower = "desc" Then
                            Try
                                If __HELPSURV_DESC_RAW(0) <> Nothing Then ReDim Preserve __HELPSURV_DESC_RAW(__HELPSURV_DESC_RAW.GetUpperBound(0) + 1)
                                __HELPSURV_DESC_RAW(__HELPSURV_DESC_RAW.GetUpperBound(0)) = line.TrimEnd
                            Catch ex As Exception
                                WriteLog("Try Survey desc ERROR:" & ex.Message)
                            End Try
                        End If
                        ' Lines starting with surv are kept as survey entries and are checked
                        ' against today's date to decide whether a survey should be shown on this
                        ' run.
                        If line.Trim.PadRight(100).Substring(0, 4).ToLower = "surv" Then
                            Try
                                If __HELPSURV_RAW(0) <> Nothing Then ReDim Preserve __HELPSURV_RAW(__HELPSURV_RAW.GetUpperBound(0) + 1)
                                __HELPSURV_RAW(__HELPSURV_RAW.GetUpperBound(0)) = line.TrimEnd
                                WriteLog("Found Survey2:" & line.TrimEnd)
                                Try
                                    'surv:ZALNONIASURV01          ;Desc Surv 1
                                    'surv:QSSNETSEPTRANSFORMSURV1   ;Desc Surv 8                 20120803            20120810
                                    'surv:QSSNETSEPTRANSFORMSURV2   ;Desc Surv 8                 20140803            20140810
                                    If File.Exists(TELTANORPathDataRoot & "\updates\" & __HELPSURV_RAW(__HELPSURV_RAW.GetUpperBound(0)).PadRight(400).Substring(5, 30).TrimEnd) = False Then

                                        ' Columns 117 to 124 hold the start date and 126 to 133
                                        ' the end date, both as yyyyMMdd; columns 5 to 34 hold the
                                        ' survey name, which is also the marker file name.
                                        Dim StartDate As String = __HELPSURV_RAW(__HELPSURV_RAW.GetUpperBound(0)).PadRight(400).Substring(117, 8).TrimEnd
                                        Dim EndDate As String = __HELPSURV_RAW(__HELPSURV_RAW.GetUpperBound(0)).PadRight(400).Substring(126, 8).TrimEnd

                                        Dim datesFound As Boolean = False
                                        Dim CurDate As DateTime = Now()
                                        Dim sStartDate As DateTime
                                        Dim sEndDate As DateTime

                                        Try
                                            ' yyyyMMdd is rearranged to MM/dd/yyyy before
                                            ' TryParse, which reads it in the invariant culture's
                                            ' month-first order. A start date shorter than 8
                                            ' characters throws in Substring and is reported in a
                                            ' message box.
                                            Dim MyDateString As String = StartDate.Substring(4, 2) & "/" & StartDate.Substring(6, 2) & "/" & StartDate.Substring(0, 4)
                                            WriteLog("sStartDate:" & MyDateString)
                                            If DateTime.TryParse(MyDateString, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, sStartDate) Then
                                                datesFound = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, System.Drawing.ContentAlignment.TopLeft)
                                        End Try

                                        If datesFound = True Then
                                            datesFound = False
                                            Try
                                                ' Appending 11:59 PM makes the end day count until
                                                ' that minute instead of ending at midnight at its
                                                ' start.
                                                Dim MyDateString As String = EndDate.Substring(4, 2) & "/" & EndDate.Substring(6, 2) & "/" & EndDate.Substring(0, 4) & " 11:59 PM"
                                                WriteLog("sEndDate:" & MyDateString)
                                                If DateTime.TryParse(MyDateString, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, sEndDate) Then
                                                    datesFound = True
                                                End If
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, System.Drawing.ContentAlignment.TopLeft)
                                            End Try
                                        End If

                                        If datesFound = True Then
                                            datesFound = False
                                            ' Inside the window, the survey is marked for showing
                                            ' and new-video display is turned off for this run.
                                            If DateTime.Compare(CurDate, sStartDate) >= 0 And DateTime.Compare(CurDate, sEndDate) <= 0 Then
                                                datesFound = True
                                                __ShowSURVEY = True
                                                __ShowNewVideos = False 'No need to show new videos if the survey is found
                                                WriteLog("Found Survey3 date OK!:" & line.Trim)
                                            End If
                                        End If

                                    End If
                                Catch ex As Exception
                                    WriteLog("Try Survey ERROR looking for file:" & ex.Message)
                                End Try

                            Catch ex As Exception
                                WriteLog("Try Survey ERROR:" & ex.Message)
                            End Try
                        End If

                        ' A config line sets the global access level from its sixth character; Val
                        ' gives 0 for a non-digit, and a later config line overwrites an earlier
                        ' one.
                        If (New clsDocumentProcessing).MatchLineType(line.Trim.PadRight(100).Substring(0, 4), clsDocumentProcessing.DocLineType.config) = True Then
                            __GlobalUserHelpAccessLevel = CInt(Val(line.Trim.PadRight(100).Substring(5, 1)))
                        Else
                            ' Add document to _HelpDocs to the collecion of documents
                            '   If Cancellation is true and no documents could be found or added then stop immediately
                            '
                            _HELPDOCS.Add(line.PadRight(500), _DefaultDocumentURL)
                            ' Returns at once on a load error, which skips the link table,
                            ' CheckProgVidoUserDocLinks, the sort and the last log line; the
                            ' caller then sees the error flag.
                            If _HELPDOCS.Document_Had_Error_Loading = True Then
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                ' Progdocs grows by one for each program, video or quick-tip entry; with none
                ' found, its single empty slot is still passed to HelpStoreProgramLinks.
                Dim LineCount As Integer = -1
                Dim Progdocs(0) As String

                ' For each qualifying entry, the whole list is scanned again to resolve the linked
                ' records, so the cost grows with the square of the document count.
                For i As Integer = 0 To _HELPDOCS.Count - 1
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.program) = True _
                        Or _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.video) = True _
                        Or _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.qickTip) = True Then

                        LineCount += 1
                        ReDim Preserve Progdocs(LineCount)
                        Dim Progid As String = ""
                        Dim VideoType As String = ""
                        Dim FileLinkType As String = ""
                        Dim FileLocation As String = ""
                        Dim Parms As String = ""


                        'Get programid (goes into KEY variable)
                        For j As Integer = 0 To _HELPDOCS.Count - 1
                            ' The program id comes from the idf entry with the same MY_ID; with no
                            ' such entry, it stays empty.
                            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, clsDocumentProcessing.DocLineType.idf) = True Then
                                If _HELPDOCS.Docs(i).MY_ID = _HELPDOCS.Docs(j).MY_ID Then
                                    Progid = _HELPDOCS.Docs(j).ShortDesc
                                    Exit For
                                End If
                            End If
                        Next

                        'Get program description
                        Dim ProgDescription As String = ""
                        ' Program entries take their description from the down entry whose MY_ID
                        ' equals their Link_ID.
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.program) = True Then
                            For j As Integer = 0 To _HELPDOCS.Count - 1
                                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, clsDocumentProcessing.DocLineType.down) = True Then
                                    If _HELPDOCS.Docs(i).Link_ID = _HELPDOCS.Docs(j).MY_ID Then
                                        ProgDescription = _HELPDOCS.Docs(j).ShortDesc
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        ' Quick-tip entries take description, location, type, parameters and link
                        ' type from the linked doc entry.
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.qickTip) = True Then
                            For j As Integer = 0 To _HELPDOCS.Count - 1
                                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, clsDocumentProcessing.DocLineType.doc) = True Then
                                    If _HELPDOCS.Docs(i).Link_ID = _HELPDOCS.Docs(j).MY_ID Then
                                        ProgDescription = _HELPDOCS.Docs(j).ShortDesc
                                        FileLocation = _HELPDOCS.Docs(j).FileLocation
                                        VideoType = _HELPDOCS.Docs(j).TheType
                                        Parms = _HELPDOCS.Docs(j).Parms
                                        FileLinkType = _HELPDOCS.Docs(j).FileLinkType
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        ' Video entries take the same fields from the linked vids entry, except
                        ' FileLinkType, which stays empty.
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.video) = True Then
                            For j As Integer = 0 To _HELPDOCS.Count - 1
                                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(j).Line_Type, clsDocumentProcessing.DocLineType.vids) = True Then
                                    If _HELPDOCS.Docs(i).Link_ID = _HELPDOCS.Docs(j).MY_ID Then
                                        ProgDescription = _HELPDOCS.Docs(j).ShortDesc
                                        FileLocation = _HELPDOCS.Docs(j).FileLocation
                                        VideoType = _HELPDOCS.Docs(j).TheType
                                        Parms = _HELPDOCS.Docs(j).Parms
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        'Create new add record command.  Format is value 1 = _HELPDOCS.CommandVariation, AddParms : <|> is the parameter separator so the variable below is ugly
                        Dim DescOP As String = ""
                        ' The description option is reduced to one letter: n, b or o, with r for
                        ' any other value.
                        Select Case _HELPDOCS.Docs(i).Description_Option
                            Case clsDocument.DescOption.noDescriptionAllowed
                                DescOP = "n"
                            Case clsDocument.DescOption.bothDescriptionsAllowed
                                DescOP = "b"
                            Case clsDocument.DescOption.optionalDescription
                                DescOP = "o"
                            Case Else
                                DescOP = "r" 'AKA requiredDescription
                        End Select
                        ' Each record is the line type followed by 14 fields, each prefixed by
                        ' <|>, for example prog<|>id<|>link<|>r<|>text and so on; a field that is
                        ' Nothing becomes <|> followed by a space.
                        Progdocs(LineCount) = _HELPDOCS.Docs(i).Line_Type.ToString &
                                AddDocParm(_HELPDOCS.Docs(i).MY_ID.ToString) &
                                AddDocParm(_HELPDOCS.Docs(i).Link_ID.ToString) &
                                AddDocParm(DescOP) &
                                AddDocParm(_HELPDOCS.Docs(i).ShortDesc.ToString) &
                                AddDocParm(Progid) &
                                AddDocParm(ProgDescription) &
                                AddDocParm(_HELPDOCS.Docs(i).Security_ID.ToString) &
                                AddDocParm(_HELPDOCS.Docs(i).User_Doc_SecurityLevel.ToString) &
                                AddDocParm(VideoType) &
                                AddDocParm(FileLinkType) &
                                AddDocParm(_HELPDOCS.Docs(i).FileAudienceType.ToString) &
                                AddDocParm(FileLocation) &
                                AddDocParm(_HELPDOCS.Docs(i).Usersec_Visible.ToString) &
                                AddDocParm(Parms)

                    End If
                Next

                HelpStoreProgramLinks(Progdocs)

            Catch ex As Exception

            End Try

            'AFTER DOCUMENTS ARE INITIALLY LOADED - CHECK FOR PROGRAM AND DOCUMENT lINK
            _HELPDOCS.CheckProgVidoUserDocLinks()

            ' Documents are sorted only after the link check, so the check sees them in the order
            ' they were added.
            _HELPDOCS.SortMe()

        End If
        WriteLog("LoadHelpConfig - last <__ShowSURVEY>" & __ShowSURVEY.ToString & "<__HELPSURV_RAW count" & __HELPSURV_RAW.Length.ToString)
    End Sub

    ''' <summary>
    ''' Writes latesthelpchanges.txt listing the five most recently dated doc and vido entries,
    ''' newest first, as (MM/dd/yyyy) Type - text lines.
    ''' </summary>
    Private Sub CreateNewVideoandDocumentsFile()
        AddStatus(1, "CreateNewVideoandDocumentsFile - Start")
        Try
            Dim nvCnt As Integer
            ' Six slots are allocated, but only indexes 0 to 4 are filled and written.
            Dim nvText(5) As String
            Dim nvDate(5) As String
            Dim nvType(5) As String

            For nvCnt = 0 To 5
                nvText(nvCnt) = ""
                nvDate(nvCnt) = ""
                nvType(nvCnt) = ""
            Next

            For X As Integer = 0 To _HELPDOCS.Count - 1
                Try
                    If _HELPDOCS.Docs(X).Line_Type = "doc" Then
                        ' A doc's UpdateDate is replaced by its helpdate.txt date as yyyyMMdd; if
                        ' the lookup or parse fails, the inner Catch keeps the old UpdateDate.
                        Dim ProductEffectiveDate As DateTime = DateTime.Parse(GetHelpFileDate(_HELPDOCS.Docs(X).FileLocation))
                        _HELPDOCS.Docs(X).UpdateDate = ProductEffectiveDate.ToString("yyyyMMdd")
                    End If
                Catch ex As Exception
                End Try

                'Find latest changed documents by comparing the dates dat show new updates
                If _HELPDOCS.Docs(X).UpdateDate.Trim.Length = 8 And IsNumeric(_HELPDOCS.Docs(X).UpdateDate.Trim) = True And (_HELPDOCS.Docs(X).Line_Type = "vido" Or _HELPDOCS.Docs(X).Line_Type = "doc") Then
                    'updates>QSSNETTravelAgent2.pdf                 20131120
                    'Load a top N value into an array of Variables that will sort the array of values and produce a temp file of 
                    '                       documents or videos changed most recently (similar to DIR /OD)
                    '
                    'array Date    Type    Text
                    'Load array by searching for empty array position then load date, type, text
                    For nvCnt = 0 To 4
                        ' The first empty or non-numeric slot takes the entry, so the first five
                        ' dated entries fill the list in the order they are found.
                        If nvDate(nvCnt).Trim.Length = 0 Or IsNumeric(nvDate(nvCnt).Trim) = False Then
                            nvText(nvCnt) = _HELPDOCS.Docs(X).ShortDesc
                            nvDate(nvCnt) = _HELPDOCS.Docs(X).UpdateDate.Trim
                            nvType(nvCnt) = _HELPDOCS.Docs(X).Line_Type
                            Exit For
                        Else
                            ' yyyyMMdd strings of equal length compare in the same order as the
                            ' dates. A newer entry is inserted at the first older slot, the slots
                            ' after it move down one and slot 4 drops off. An entry equal to an
                            ' existing date goes after it.
                            If nvDate(nvCnt).Trim < _HELPDOCS.Docs(X).UpdateDate.Trim Then
                                'Shift - Older with newer
                                For Y As Integer = 4 To nvCnt + 1 Step -1
                                    nvText(Y) = nvText(Y - 1)
                                    nvDate(Y) = nvDate(Y - 1)
                                    nvType(Y) = nvType(Y - 1)
                                Next

                                'Load
                                nvText(nvCnt) = _HELPDOCS.Docs(X).ShortDesc
                                nvDate(nvCnt) = _HELPDOCS.Docs(X).UpdateDate.Trim
                                nvType(nvCnt) = _HELPDOCS.Docs(X).Line_Type
                                Exit For
                            End If
                        End If
                    Next
                End If

            Next

            'Now write the five dates out.  Sort should be too tough at this point.
            AddStatus(1, "CreateNewVideoandDocumentsFile - Create>" & TELTANORPathDataRoot & "\Updates\latesthelpchanges.txt")
            ' The file is overwritten as ASCII on each run; any failure, including a missing
            ' Updates folder, is swallowed and the file is left unwritten.
            Dim sw As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(TELTANORPathDataRoot & "\Updates\latesthelpchanges.txt", False, System.Text.Encoding.ASCII)
            Dim fType As String
            For Y As Integer = 0 To 4
                If nvText(Y).Trim.Length > 0 Then
                    fType = ""
                    Select Case nvType(Y)
                        Case "vido" : fType = "Video"
                        Case Else : fType = "Doc"
                    End Select
                    ' Turns yyyyMMdd into MM/dd/yyyy by slicing: characters 4 and 5, then 6 and 7,
                    ' then 0 to 3.
                    sw.WriteLine("(" & nvDate(Y).Substring(4, 2) & "/" & nvDate(Y).Substring(6, 2) & "/" & nvDate(Y).Substring(0, 4) & ")  " & fType & " - " & nvText(Y).Trim)
                End If
            Next
            sw.Close()
        Catch ex As Exception
        End Try
        AddStatus(1, "CreateNewVideoandDocumentsFile - Done")

    End Sub

    ''' <summary>
    ''' Prefixes a field with the &lt;|&gt; separator so that HelpStoreProgramLinks can split the
    ''' record.
    ''' </summary>
    Private Function AddDocParm(ByVal parm As String) As String
        Try
            ' Nothing still produces a separator and a space, so the number of fields in the
            ' record stays fixed.
            If parm Is Nothing Then Return "<|> "
            Return "<|>" & parm
        Catch ex As Exception
        End Try
        Return "<|> "
    End Function

    ''' <summary>
    ''' Releases the settings wait loop in main; the settings themselves are read later through
    ''' QSSXDSProxy.SettingValue.
    ''' </summary>
    Private Sub _XDSCB_DoneGettingSettings(sender As Object, settingsEntry() As QSSXDSProxy.SettingsEntryNET) Handles _XDSCB.DoneGettingSettings
        __SettingsReceived = True
    End Sub

    ''' <summary>
    ''' Once a second it merges favorites, runs any pending help request, and plays a video if a
    ''' play file has been dropped.
    ''' </summary>
    Private Sub _TimerHelpRequest_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _TimerHelpRequest.Tick

        Static TickCount As Integer = 0

        Dim HelpRequest As String

        TickCount += 1
        ' TickCount counts every tick, including ticks that return early because of InProgress. After
        ' the first five ticks, the favorites check runs on every tick. Resetting to 6 keeps the
        ' counter above 5 and stops it from growing without limit.
        If TickCount > 3000 Then TickCount = 6
        Static InProgress As Boolean = False
        ' DoEvents calls inside the work below can raise another Tick; the guard makes such a
        ' nested tick return without doing anything.
        If InProgress = True Then Exit Sub
        InProgress = True

        'Look for the Favorites Archive and if found load it up do the 60 count to limit the 
        '   different individuals asking for the same file all the time
        If TickCount > 5 Then
            If File.Exists(TELTANORPathDataRoot & "\Docs\" & "favoritesIn.txt") Then
                Dim mystring() As String = File.ReadAllLines(TELTANORPathDataRoot & "\Docs\" & "favoritesIn.txt")
                For Each line As String In mystring
                    ' Each line is name^value, since Chr(94) is "^". A line without it is skipped.
                    ' The first value seen for a name is kept, and the file is deleted so that its
                    ' contents are merged only once.
                    Dim parts As String() = line.Split(Chr(94))
                    If parts.Length > 1 AndAlso parts(0).Trim.Length > 0 AndAlso parts(1).Trim.Length > 0 Then
                        If _FavoriteDocsList.ContainsKey(parts(0)) = False Then _FavoriteDocsList.Add(parts(0), parts(1))
                    End If
                Next
                File.Delete(TELTANORPathDataRoot & "\Docs\" & "favoritesIn.txt")
                _mainForm.RebuildDocFavorites()
                _FoundFavoritesIn = True
            End If
        End If

        ' An empty result means no request is waiting on this tick.
        HelpRequest = HELPGetRequest()
        If HelpRequest.Trim.Length > 0 Then
            WriteLog("EntryPoint - ProcessHelpRequest>" & HelpRequest & "<__ShowSURVEY>" & __ShowSURVEY.ToString & "<__HELPSURV_RAW count" & __HELPSURV_RAW.Length.ToString)

            ProcessHelpRequest(HelpRequest)
        End If

        Try
            ' Only the first cmd:play line that names either an https address or an existing file
            ' in the video folder is played.
            If File.Exists(TELTANORPathDataRoot & "\video\" & "zalnoniaplayvideo.txt") = True Then
                Try
                    For Each line As String In File.ReadAllLines(TELTANORPathDataRoot & "\video\" & "zalnoniaplayvideo.txt")
                        If line.Contains("cmd:play") Then
                            ' The video name is everything after videoname:, which is 10
                            ' characters long.
                            Dim vname As String = line.Substring(line.IndexOf("videoname:") + 10)
                            ' Names containing https: are streamed as given; other names must
                            ' exist in the local video folder.
                            If vname.ToLower.Contains("https:") Then
                                Try
                                    _VideoMPlayer.PlayVideo(vname, "", "", True, False, -1, False)
                                Catch ex As Exception
                                End Try
                                Exit For
                            Else
                                If File.Exists(TELTANORPathDataRoot & "\video\" & vname) = True Then
                                    Try
                                        _VideoMPlayer.PlayVideo(TELTANORPathDataRoot & "\video\" & vname, "", "", True, False, -1, False)
                                    Catch ex As Exception
                                    End Try
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Error playing video")
                End Try

                Try
                    ' The play file is deleted whether or not anything played, so each drop is
                    ' acted on only once.
                    File.Delete(TELTANORPathDataRoot & "\video\" & "zalnoniaplayvideo.txt")
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
        End Try

        InProgress = False

    End Sub

    ''' <summary>
    ''' Parses a ^-separated list of name|value fields, then shows the form, video, security view,
    ''' survey or document that the command asks for.
    ''' </summary>
    Private Sub ProcessHelpRequest(ByVal HelpRequest As String)
        Static HideHelp As Boolean = False
        ' For example, helpcmd|open^document|ABC^key|Xyz gives HelpCMD open, HelpDocumentID abc
        ' and HelpKey Xyz.
        Dim HelpCommand() As String = HelpRequest.Split("^")
        Dim HelpCMD As String = ""
        Dim HelpDocumentID As String = ""
        Dim HelpKey As String = ""
        Dim DocumentIsPDF As Integer = -1
        Dim DocIsMatchId As Integer = 0
        Dim QCCProcessid As String = ""
        Dim PartialInfo As String = ""
        Dim ProgramName As String = ""

        AddStatus(1, "ProcessHelpRequest HelpRequest:" & HelpRequest)

        'Process and load help commands by walking through each half and determining what is needed
        Try
            ' Fields without a | are ignored, unknown names are skipped, and a repeated name keeps
            ' its last value.
            For Each ID As String In HelpCommand
                Dim ckData() As String = ID.Split("|")
                If ckData.GetUpperBound(0) > 0 Then
                    If Not ckData(0) Is Nothing And Not ckData(1) Is Nothing Then
                        ' Command, program, video and document values are lower-cased; the key and
                        ' the process id keep their case.
                        Select Case ckData(0).ToLower
                            Case "videoloc" : PartialInfo = ckData(1).ToLower
                            Case "prog" : ProgramName = ckData(1).ToLower
                            Case "helpcmd" : HelpCMD = ckData(1).ToLower
                            Case "document" : HelpDocumentID = ckData(1).ToLower
                            Case "key" : HelpKey = ckData(1)
                            Case "loadhide" : QCCProcessid = ckData(1)
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        WriteLog("EntryPoint - ProcessHelpRequest - HelpCMD>" & HelpCMD & "<ProgramName>" & ProgramName & "<VideoID>" & PartialInfo & "<HelpDocument>" & HelpDocumentID & "<HelpKey>" & HelpKey & "<QCCProcessID>" & QCCProcessid & "<__ShowSURVEY>" & __ShowSURVEY.ToString & "<__HELPSURV_RAW count" & __HELPSURV_RAW.Length.ToString)

        'Add monitor if detects "prht:loadhide" process command to ZALNONIA.
        'ZALNONIA added code to contact QCC over XDP port and enquire if there is a matching process
        '   created by QCC with proc:hide statement is running.  If so then hide help when the
        '   help is about to launch.
        '
        If HelpCMD = "loadhide" Then
            ' Hiding happens only while no earlier request has reached the show path below,
            ' because that path sets HideHelp and it stays True for the rest of the process.
            If HideHelp = False And __ShowSURVEY = False Then
                AddStatus(1, "ProcessHelpRequest loadhide fired exiting - HIDE")

                _mainForm.Hide() 'Don't show helpmform if loaded via loadhide
                WriteLog("ProcessHelpRequest If helpcmd loadhide _mainForm.Visible = False")
                _mainForm.Visible = False
                ' The process id is converted with Val, so a non-numeric value becomes 0.
                If QCCProcessid.Length > 0 Then
                    'Set focus back to process hiding behind help
                    AppActivate(CInt(Val(QCCProcessid)))
                End If
            End If
            ' A loadhide request ends here unless a survey is pending, in which case it continues
            ' so that the survey is shown.
            If __ShowSURVEY = False Then
                Exit Sub
            End If

        End If

        WriteLog("EntryPoint - ProcessHelpRequest - Make form top")

        'Show screen or at least prepare it to be shown
        Dim screen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        ' A saved top edge below the bottom of the primary working area is reset to 1, so the form
        ' cannot open off-screen.
        _MainFormHide = False
        _mainForm.Top = _MainFormTop
        If _mainForm.Top > screen.Height Then
            _mainForm.Top = 1
            _MainFormTop = 1
        End If
        HideHelp = True
        ' The caption is set on the first request that gets this far and never again.
        Static Usernamedo As Boolean = False
        If Usernamedo = False Then
            If UserDiNo.Trim.Length < 1 Then
                SetupFormCaption(_mainForm, "ZalnoNia", "", "TELTANOR/OASIS")
            Else
                SetupFormCaption(_mainForm, "ZalnoNia", UserDiNo & " - " & UserDiName, "TELTANOR/OASIS")
            End If
            Usernamedo = True
        End If

        AddStatus(1, "ProcessHelpRequest - HelpCMD>" & HelpCMD & "<TeltanorBase.TELTANORClass.ShowNewVideos>" & ShowNewVideos.ToString)

        ' A pending survey replaces whatever command was sent.
        If __ShowSURVEY = True Then
            WriteLog("EntryPoint - ProcessHelpRequest - Found __ShowSURVEY switch helpcmd to showsurv")
            HelpCMD = "showsurv"
        End If

        ' Checked after the survey switch, so videonew or the new-videos flag turns even a survey
        ' request into a video request.
        If HelpCMD = "videonew" Or ShowNewVideos = True Then
            AddStatus(1, "ProcessHelpRequest - Show new content set")
            HelpCMD = "video"
            __ShowNewVideos = True
        End If

        If HelpCMD = "video" Then
            ' Quick-tip videos play without bringing up the main window.
            If VideoTypeQuikTip(PartialInfo) = False Then
                WriteLog("EntryPoint - ProcessHelpRequest - video showmainform")
                ShowMainWindow()
            End If
            _mainForm.ShowVideo(PartialInfo, ProgramName)
            Exit Sub
        End If

        If HelpCMD = "usersec" Then
            ShowMainWindow()
            _mainForm.ShowUsersecs(ProgramName)
            Exit Sub
        End If


        ' Video and usersec requests are served above even when help files are unavailable; every
        ' other command gets this message.
        If __HELP_GOOD_TO_GO = False Then
            MessageBox.Show("The Help system has been disabled because it cannot access files on Help webserver: https://helpfiles.vendor.example", "ZalnoNia - Help System Disabled - Unable to access Help files", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand, System.Windows.Forms.MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 850, Nothing, System.Drawing.ContentAlignment.TopLeft)
        Else
            ' Forces the built-in reader when Acrobat is missing.
            If My.Settings.UseClassicViewer2 = True And __Adobe_Found = False Then My.Settings.UseClassicViewer2 = False

            ' And binds tighter than Or, so this reads Not ((classic and no Acrobat) Or not
            ' ready); after the line above and inside this Else branch, the test is passed
            ' whenever it is reached.
            If Not (My.Settings.UseClassicViewer2 = True And __Adobe_Found = False Or __HELP_GOOD_TO_GO = False) = True Then

                ' The reader window is shown only if it already holds at least one tab.
                If HelpCMD = "showmain" Then
                    If Not _PDFReaderAll Is Nothing Then
                        If _PDFReaderAll.TabControl1.Controls.Count > 0 Then
                            AddStatus(1, "ProcessHelpRequest showmain show pdfreaderall")

                            _PDFReaderAll.Visible = True
                            _PDFReaderAll.Show()

                            _PDFReaderAll.Focus()
                        End If
                    End If
                End If
                Try
                    If __ShowSURVEY = True Then
                        WriteLog("Entrypoint loadhide - Before ShowSurvey SET HELPCMD TO showsurv")
                        HelpCMD = "showsurv"
                        __ShowNewVideos = False
                    End If
                Catch ex As Exception
                End Try

                ' open also shows the main window, but it does not stop here and goes on to load
                ' the requested document.
                If HelpCMD = "showmain" Or HelpCMD = "showsurv" Or HelpCMD = "open" Then
                    If HelpCMD = "showsurv" Then
                        ProgramName = "surv"
                    End If
                    ShowMainWindow()
                    _mainForm.ShowMain(ProgramName)
                    If __ShowSURVEY = True Then
                        __ShowNewVideos = False
                        WriteLog("Entrypoint loadhide - Before ShowSurvey")
                        ShowSurvey()
                        WriteLog("Entrypoint loadhide - After ShowSurvey")
                        WriteLog("ProcessHelpRequest If showsurvey loadhide _mainForm.Visible = True")
                        _mainForm.Visible = True
                    End If
                    If HelpCMD = "showmain" Or HelpCMD = "showsurv" Then
                        'Since we are just showing the form we are done with ProcessHelpReqeust
                        Exit Sub
                    End If
                End If

                Try
                    ' Finds the doc entry whose MY_ID equals the requested document id, ignoring
                    ' case and surrounding spaces.
                    For docidx As Integer = 0 To _HELPDOCS.Count - 1
                        If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(docidx).Line_Type, clsDocumentProcessing.DocLineType.doc) = True Then
                            If HelpDocumentID.Trim.ToLower = _HELPDOCS.Docs(docidx).MY_ID.Trim.ToLower Then
                                DocumentIsPDF = docidx
                                Exit For
                            End If
                        End If
                    Next
                Catch ex As Exception
                End Try

                ' Nothing more happens when no doc entry matches, apart from the reader handling
                ' for open below.
                If DocumentIsPDF > -1 Then
                    Dim docID As Integer = -1

                    'Go get the helpid (future custom screen) from Oasis else just show the document.
                    '   Use help key to look for a match in helptag.

                    ' Since load in helpcust not loading in _HELPDOCS yet the help key handling code will not 
                    ' provide an adjusted helpkey until this problem is resolved.  Use the non adjusted helpkey 
                    ' for the time being
                    '
                    If HelpKey.Length > 0 Then
                        ' Look for UDC information and if information found load reader and drop to document
                        Try
                            ' Counts tags for this document whose Tag contains the lower-cased key
                            ' and whose ID equals the document id.
                            For c As Integer = 0 To _HELPPTAG.Count - 1
                                If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(DocumentIsPDF).Line_Type, clsDocumentProcessing.DocLineType.doc) = True Then
                                    If _HELPPTAG.Tags(c).Tag.Contains(HelpKey.Trim.ToLower) = True And HelpDocumentID.Trim.ToLower = _HELPPTAG.Tags(c).ID Then
                                        DocIsMatchId += 1
                                        docID = c
                                    End If
                                End If
                            Next
                            ' Only exactly one match replaces the key with that tag's FullTag;
                            ' zero or several matches keep the key as sent.
                            If docID > -1 And DocIsMatchId = 1 Then
                                HelpKey = _HELPPTAG.Tags(docID).FullTag
                            End If

                        Catch ex As Exception
                        End Try
                    End If
                    ' The main form is disabled while the document is fetched and opened;
                    ' ShowSelectedHelpInfo catches its own exceptions, so the next line always
                    ' re-enables it.
                    _mainForm.Enabled = False

                    'Load document into the pdf viewer
                    ShowSelectedHelpInfo(_HELPDOCS.Docs(DocumentIsPDF), HelpKey)
                    _mainForm.Enabled = True
                End If

                If HelpCMD = "open" Then
                    If Not _PDFReaderAll Is Nothing Then
                        If _PDFReaderAll.TabControl1.Controls.Count > 0 Then
                            AddStatus(1, "ProcessHelpRequest showmain show pdfreaderall")

                            _PDFReaderAll.WindowState = FormWindowState.Normal
                            _PDFReaderAll.Visible = True
                            _PDFReaderAll.Show()

                            ' Setting TopMost and then clearing it brings the reader in front of
                            ' other windows without leaving it always on top.
                            _PDFReaderAll.TopMost = True
                            _PDFReaderAll.Focus()
                            _PDFReaderAll.TopMost = False
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the stored survey lines and works out, for each one, whether today falls inside its
    ''' window and whether its marker file already exists; the outcome is only written to the log.
    ''' </summary>
    Private Sub ShowSurvey()
        AddStatus(1, "ShowSurvey Start")
        ' An empty first slot means that no surv lines were loaded.
        If __HELPSURV_RAW(0) = Nothing Then
            WriteLog("ShowSurvey exit - __HELPSURV_RAW(0) = Nothing")
            Exit Sub
        End If

        Try
            For i As Integer = 0 To __HELPSURV_RAW.GetUpperBound(0)

                If __HELPSURV_RAW(i).Trim.Length > 0 Then
                    'surv:QSSORACLECLOUDSURV1   ;Desc Surv 14                20160324          20160328
                    Dim SurveyName As String = __HELPSURV_RAW(i).PadRight(400).Substring(5, 30).TrimEnd
                    ' The columns are: start 117 to 124 and end 126 to 133 (both yyyyMMdd).
                    Dim StartDate As String = __HELPSURV_RAW(i).PadRight(400).Substring(117, 8).TrimEnd
                    Dim EndDate As String = __HELPSURV_RAW(i).PadRight(400).Substring(126, 8).TrimEnd
                    Dim datesFound As Boolean = False
                    Dim CurDate As DateTime = Now()
                    Dim sStartDate As DateTime
                    Dim sEndDate As DateTime

                    Try
                        Dim MyDateString As String = StartDate.Substring(4, 2) & "/" & StartDate.Substring(6, 2) & "/" & StartDate.Substring(0, 4)
                        WriteLog("sStartDate:" & MyDateString)
                        If DateTime.TryParse(MyDateString, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, sStartDate) Then
                            datesFound = True
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, System.Drawing.ContentAlignment.TopLeft)
                    End Try
                    If datesFound = True Then
                        datesFound = False
                        Try
                            Dim MyDateString As String = EndDate.Substring(4, 2) & "/" & EndDate.Substring(6, 2) & "/" & EndDate.Substring(0, 4) & " 11:59 PM"
                            WriteLog("sEndDate:" & MyDateString)
                            If DateTime.TryParse(MyDateString, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, sEndDate) Then
                                datesFound = True
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, System.Drawing.ContentAlignment.TopLeft)
                        End Try
                    End If

                    If datesFound = True Then
                        datesFound = False
                        If DateTime.Compare(CurDate, sStartDate) >= 0 And DateTime.Compare(CurDate, sEndDate) <= 0 Then
                            datesFound = True
                        End If
                    End If
                    ' The first log line shows the date result before the already-taken check and
                    ' the second shows it after.
                    WriteLog("CurrentValue:" & CurDate.ToString & " start:" & sStartDate.ToString & " end:" & sEndDate.ToString & " gooddate:" & datesFound.ToString)

                    ' A marker file written by WriteSurvey for this survey name counts as already
                    ' taken and clears the result.
                    If File.Exists(TELTANORPathDataRoot & "\updates\" & SurveyName) = True Then
                        datesFound = False
                        WriteLog("Already taken survey - bypass - file:" & SurveyName)
                    End If
                    WriteLog("CurrentValue2:" & CurDate.ToString & " start:" & sStartDate.ToString & " end:" & sEndDate.ToString & " gooddate:" & datesFound.ToString)
                End If
            Next
        Catch ex As Exception
        End Try
        AddStatus(1, "ShowSurvey End")

    End Sub

    ''' <summary>
    ''' Creates the marker file for a finished survey in the updates folder, which makes
    ''' LoadHelpConfig and ShowSurvey skip that survey from then on.
    ''' </summary>
    Public Sub WriteSurvey(filename As String)
        WriteLog("WriteSurvey - filename:" & filename)
        If filename.Length < 1 Then Exit Sub
        ' An existing marker is left untouched, and an empty name does nothing.
        If File.Exists(TELTANORPathDataRoot & "\updates\" & filename) = True Then Exit Sub
        filename = Path.Combine(TELTANORPathDataRoot & "\updates\", filename)
        Try
            ' The file is opened in append mode and holds the single line Done; write errors are
            ' discarded.
            Dim sw As StreamWriter = New StreamWriter(filename, True)
            sw.Write("Done" & vbCrLf)
            sw.Close()
            sw.Dispose()
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' True only when a vids entry with exactly this MY_ID, compared with case, has the type
    ''' quiktip, compared without case.
    ''' </summary>
    Private Function VideoTypeQuikTip(ByVal VideoID As String) As Boolean
        For i As Integer = 0 To _HELPDOCS.Count - 1
            If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(i).Line_Type, clsDocumentProcessing.DocLineType.vids) = True Then
                If _HELPDOCS.Docs(i).MY_ID = VideoID Then
                    If _HELPDOCS.Docs(i).TheType.ToLower = "quiktip" Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    Private Sub ShowMainWindow()
        Try
            ' A wait form covers the time taken to lay out and show the main window; failures in
            ' showing it are ignored.
            frmWait.WaitMessage = "Loading main form, please wait..."
            If frmWait.Visible = False Then
                frmWait.Show()
            End If

        Catch ex As Exception
        End Try
        WriteLog("EntryPoint - ShowMainWindow visible0")


        Try
            ' Hiding the form and pumping messages before changing its state and size makes the
            ' following Visible = True a fresh show.
            _mainForm.Visible = False
            System.Windows.Forms.Application.DoEvents()

            _mainForm.WindowState = FormWindowState.Normal
            _mainForm.Width -= 1
            _mainForm.Visible = True
            WriteLog("ShowMainWindow visible false then _mainForm.Visible = true")

            ValidateFormSizing(_mainForm, 910, 650, 0, 0, -1, -1, -1, -1)
        Catch ex As Exception
        End Try


        'Next two commands alternate until any wait screen disappears and main screen actually appears

        Try 'Multiple commands are necessary to ensure that the form launches.
            WriteLog("EntryPoint - ShowMainWindow visible1")
            _mainForm.Show()
            _mainForm.WindowState = FormWindowState.Normal
            ' TopMost is set and then cleared around DoEvents to bring the window to the front;
            ' the block is repeated because a single pass does not always make the form appear.
            _mainForm.TopMost = True
            System.Windows.Forms.Application.DoEvents()
            _mainForm.TopMost = False
        Catch ex As Exception
        End Try

        Try 'Multiple commands are necessary to ensure that the form launches.
            WriteLog("EntryPoint - ShowMainWindow visible2")
            _mainForm.Show()
            _mainForm.WindowState = FormWindowState.Normal
            _mainForm.TopMost = True
            System.Windows.Forms.Application.DoEvents()
            _mainForm.TopMost = False
        Catch ex As Exception
        End Try

        System.Windows.Forms.Application.DoEvents()
        _mainForm.Focus()
        System.Windows.Forms.Application.DoEvents()

        _mainForm.Visible = True
        _mainForm.WindowState = FormWindowState.Normal

        ' A form positioned at or beyond the left edge of the screen is moved to x = 100.
        If _mainForm.Left < 1 Then _mainForm.Left = 100
        System.Windows.Forms.Application.DoEvents()

        Try
            ' The wait form is closed only after the main form is showing and positioned.
            frmWait.Close()
        Catch ex As Exception
        End Try

        AddStatus(1, "ProcessHelpRequest showmain show  _mainForm.Visible = True")
        WriteLog("EntryPoint - ShowMainWindow visible done")

    End Sub


    ''' <summary>
    ''' Downloads the document into the docs folder and opens it in the selected viewer unless the
    ''' download was cancelled.
    ''' </summary>
    Private Sub ShowSelectedHelpInfo(ByVal DocInfo As clsDocument, ByVal key As String)
        Try
            AddStatus(1, "ShowSelectedHelpInfo docinfo:" & DocInfo.MY_ID & " key:" & key)

            Dim docProcess As New frmDocumentProcessing
            Dim beginlink As String = "https://"
            If DocInfo.FileLinkType <> "u" Then beginlink = ""
            docProcess.ProcessFile(Path.GetFileName(DocInfo.FileLocation), TELTANORPathDataRoot & "\docs\", beginlink & Path.GetDirectoryName(DocInfo.FileLocation), "getdoc", True)

            If docProcess.Cancelled = False Then
                If _mainForm.tsmNewPDFViewer.Checked = True Then
                    ' The file opened is named by MY_ID plus the lower-cased extension of
                    ' FileLocation; for example, abc with Guide.PDF opens abc.pdf.
                    LaunchNewPDFViewer(Path.GetFileName(DocInfo.MY_ID) & Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORPathDataRoot & "\docs\", key)
                Else
                    _PDFReaderAll.ShowPDFFile(Path.GetFileName(DocInfo.MY_ID) & Path.GetExtension(DocInfo.FileLocation).ToLower, TELTANORPathDataRoot & "\docs\", key)
                End If
            End If
            docProcess.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts the external PDF viewer with semicolon-separated name=value arguments; the named
    ''' destination is passed as filefromtype.
    ''' </summary>
    Public Sub LaunchNewPDFViewer(ByVal filename As String, ByVal foldername As String, Optional ByVal nameddest As String = "")
        Try
            ' Backslashes are replaced with the platform directory separator, which leaves the
            ' path unchanged on Windows.
            System.Diagnostics.Process.Start(TELTANORPathEXE & "\TELTANORControlCenter\qssnetpdfviewer.exe", "cmd=PDFVIEW;filefrompath=" & foldername.Replace("\"c, IO.Path.DirectorySeparatorChar) & ";filefrom=" & filename & ";filefromtype=" & nameddest)

        Catch ex As Exception
            ' If the viewer fails to start, the menu switches to the old reader and both menu
            ' items are disabled so that the choice cannot be changed back this session.
            MsgBox("Error starting Internal PDF Viewer.  Switching to Adobe." & vbCrLf & "Please try to open the PDF again.", MsgBoxStyle.Critical, "Error opening PDF Viewer")
            _mainForm.tsmNewPDFViewer.Checked = False
            _mainForm.tsmNewPDFViewer.Enabled = False
            _mainForm.tsmOLDAdobeReader.Checked = True
            _mainForm.tsmOLDAdobeReader.Enabled = False
        End Try
    End Sub

    'Write Log information if the logging on file is created in the log directory
    Public Sub WriteLog(ByVal Entry As String)
        ' Every log call in this module goes through WriteLogx.
        WriteLogx(Entry)
    End Sub
    Public Sub WriteLogx(ByVal Entry As String)
        ' Logging is switched on by the presence of LOGGINGON.txt in the log folder, which is
        ' checked on every call.
        If File.Exists(TELTANORPathDataRoot & "\log\" & "LOGGINGON.txt") = False Then Exit Sub
        Dim FileName As String = System.Windows.Forms.Application.ProductName & ".log"
        'Get Log directory path
        FileName = Path.Combine(TELTANORPathDataRoot & "\log\", FileName)
        ' Each entry is prefixed with the current short date and time in the user's culture.
        Entry = Now.ToShortDateString & " " & Now.ToShortTimeString & " - " & Entry
        Try
            ' The log is named after the product, opened for append on each call and closed at
            ' once; any write error is ignored.
            Dim sw As StreamWriter = New StreamWriter(FileName, True)
            sw.Write(Entry & vbCrLf)
            sw.Close()
            sw.Dispose()
        Catch ex As Exception
        End Try
    End Sub

End Module
