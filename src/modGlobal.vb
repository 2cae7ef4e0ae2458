' Holds application-wide state shared by the help program's forms and classes: the raw help-record
' lines that LinkNode.RetrieveLoaded reads, document and tag collections, security dictionaries
' and display flags. Alongside that state are helpers for per-user help security, default browser
' lookup, local document presence and size, launch logging and Yes/No parsing. The video region
' lets the user pick a time index for the current video and restarts playback there. Because
' everything lives in a module, every caller sees the same values, so _HELPMD_RAW must be filled
' before any node list is built.
Option Strict On
Imports System.IO
Imports System.Collections.Generic
Imports Microsoft.Win32

Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines


Public Module modGlobal


#Region " - - - - - Global Vars - - - - - "

    Public __ShowNewVideos As Boolean = False
    Public __ShowSURVEY As Boolean = False

    Public _FavoriteDocsList As New Dictionary(Of String, String)               'HELPPREF

    Public _dicUSERSEC As New Dictionary(Of String, IMasterfileRetriever)       'from SecurityHandler          All

    Public _MainFormHide As Boolean = True                                      'hide(or close) parent form when launch pdf reader?
    Public _MainFormTop As Integer = 0                                          'so we can close and relaunch - where is it now?
    Public _FoundFavoritesIn As Boolean = False

    '   -  -  -  -  -  -  -  -  -  -  -  -  -
    '   -  For TQSS Software ID Control  -
    '   -  -  -  -  -  -  -  -  -  -  -  -  -

    Friend __GlobalSecurityFlag As String
    Friend __GlobalSecFlagResolved As Boolean = False                           '   from gdtSTARTUP arguments
    Friend __GlobalUserHelpAccessLevel As Integer = 9

    Friend __Adobe_Found As Boolean = False
    Friend __HELP_GOOD_TO_GO As Boolean = True

    Friend __NO_DOWNLOADS As Boolean = False               'block dbl click from downloading or launching via helpclass

    'location to download files from
    Friend _DefaultDocumentURL As String = "softdist.example/release/gold/docs/"

#Region " --Requiring One-Time Initialization-- "

    'binary array of HELPMD.DAT
    Friend _HELPMD_RAW() As String
    Friend _HELPCUST As New Dictionary(Of String, IMasterfileRetriever)

    Friend _HELPDOCS As New clsDocumentProcessing
    Friend _HELPPTAG As New clsDocumentTagProcessing

#End Region


    ''' <summary>
    ''' Starts as a one-element array rather than Nothing, so its length can be read without a null
    ''' check.
    ''' </summary>
    Public __HELPSURV_RAW() As String = New String(0) {}
    Public __HELPSURV_DESC_RAW() As String

    Public __SettingsReceived As Boolean = False
    Public __CheckForDocErrors As Boolean = False
    Public __HELPDATE_RAW() As String


    Public _PDFReaderAll As frmHelpReader
    Public _VideoViewer As frmVideo

    Public WithEvents _VideoMPlayer As frmVideomPlayer

    Friend ClearSettingsOnExit As Boolean   'clear three regsitry settings!

#End Region

    Public Sub SwapWith(Of T)(ByRef thisObj As T, ByRef withThisObj As T)
        Dim tempObj As Object = thisObj
        thisObj = withThisObj
        withThisObj = CType(tempObj, T)
    End Sub

    ''' <summary>
    ''' The base answer comes from key HLP+typein: Y grants, any other value denies, and a missing
    ''' key grants. Keys HLP+typein+01 to 99 each hold up to six 10-column slots, each an
    ''' 8-character ID followed by a flag at column 8. A blank ID ends that record. If the base
    ''' grants, a matching slot flagged N denies. If the base denies, a matching slot with any other
    ''' flag grants.
    ''' </summary>
    Public Function CheckUsersec(ByVal typein As String, ByVal SecID As String) As Boolean
        Dim seclevel As Boolean = False
        Dim x As Integer
        If _SecuritySettings.ContainsKey("HLP" & typein) Then
            If _SecuritySettings("HLP" & typein).TrimEnd = "Y" Then seclevel = True
        Else
            seclevel = True
        End If
        For x = 1 To 99
            If _SecuritySettings.ContainsKey("HLP" & typein & String.Format("{0:00}", x)) Then
                Dim record As String = _SecuritySettings("HLP" & typein & String.Format("{0:00}", x)).PadRight(60)
                Dim Y As Integer
                For Y = 1 To 6
                    If record.Substring((Y - 1) * 10, 8).Trim.Length < 1 Then
                        Exit For
                    End If
                    ' IDs are compared untrimmed, so SecID must already be 8 characters wide to
                    ' match. Example: HLPDOC = 'N', HLPDOC01 = 'USER0001Y' and SecID 'USER0001'
                    ' give a False base, a match in slot 1 with flag Y, and so True.
                    If record.Substring((Y - 1) * 10, 8) = SecID Then
                        If seclevel Then
                            If record.Substring(((Y - 1) * 10) + 8, 1) = "N" Then
                                Return False
                            End If
                        Else
                            If record.Substring(((Y - 1) * 10) + 8, 1) <> "N" Then
                                Return True
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Return seclevel
    End Function

    ''' <summary>
    ''' Reads the default value of HKEY_CLASSES_ROOT HTTP\shell\open\command, lowercases it, drops
    ''' quotes and cuts off everything after the last '.exe'. For example, '"C:\app\b.exe" -- "%1"'
    ''' becomes 'c:\app\b.exe -- %1' and then 'c:\app\b.exe'. The Finally closes the key even when
    ''' reading throws, and the exception still reaches the caller.
    ''' </summary>
    Public Function GetDefaultBrowser() As String
        Dim rk As RegistryKey = Nothing
        Dim strTemp As String = String.Empty
        Dim quote As String = """"
        Try
            rk = My.Computer.Registry.ClassesRoot.OpenSubKey("HTTP\shell\open\command", False)
            strTemp = rk.GetValue(Nothing).ToString.ToLower.Replace(quote, "")
            If strTemp.EndsWith("exe") = False Then strTemp = strTemp.Substring(0, strTemp.LastIndexOf(".exe") + 4)
        Finally
            If rk IsNot Nothing Then
                rk.Close()
            End If
        End Try
        Return strTemp
    End Function

    ''' <summary>
    ''' Answers with the strings Yes or No, depending on whether the file exists under the docs
    ''' folder of TELTANORPathDataRoot.
    ''' </summary>
    Public Function DocumentLoaded(ByVal FileLocation As String) As String

        If File.Exists(TELTANORPathDataRoot & "\docs\" & FileLocation) Then
            Return "Yes"
        End If
        Return "No"

    End Function

    ''' <summary>
    ''' Each checksums.txt line is split on '|' and needs at least three fields. A line matches when
    ''' field 0 contains 'pdf' and its base name equals FileLocation's, ignoring case and extension.
    ''' Field 2 is a byte count shown in megabytes, so 1572864 gives '1.50 MB'. Counts below 1, or
    ''' values that cannot be converted, give '.00 MB', and no match gives a single space. A missing
    ''' checksums file throws from ReadAllLines.
    ''' </summary>
    Public Function DocumentSize(ByVal FileLocation As String) As String

        Dim checklines() As String = File.ReadAllLines(TELTANORPathDataRoot & "\Docs\checksums.txt")
        For Each line As String In checklines
            Dim cl() As String = line.Split("|"c)
            If cl.GetUpperBound(0) > 1 Then
                If cl(0).ToLower.Contains("pdf") And Path.GetFileNameWithoutExtension(cl(0).ToLower) = Path.GetFileNameWithoutExtension(FileLocation.ToLower) Then
                    If Val(cl(2)) < 1 Then Return ".00 MB"
                    Try
                        Return String.Format("{0:f2}", CDec(Val(cl(2)) / 1024 / 1024)) & " MB"
                    Catch ex As Exception
                        Return ".00 MB"
                    End Try
                End If
            End If
        Next

        Return " "

    End Function

    Public Sub AddToHelpLogFile(ByVal info As String)
        ' Sends one line to the server through QSSXDSProxy.HelpLaunched rather than writing a
        ' local file. The info text is trimmed before the user, CID and time are appended.
        QSSXDSProxy.HelpLaunched(info.Trim & " User:" & TELTANORClass.UserName.Trim & " CID:" & TELTANORClass.CID & " When:" & String.Format("{0:yyyyMMdd HHmmss}", Now))
    End Sub

    Public Sub PrintForm(ByVal theForm As System.Windows.Forms.Form)
        TELTANORFormPrinter.PrintForm(theForm, True, True)
    End Sub

    ''' <summary>
    ''' The check ignores case: Y, YES, T and TRUE give True, while Nothing, N or any other text
    ''' give False.
    ''' </summary>
    Public Function HPYesNoToBoolean(ByVal YesNo As String) As Boolean

        If YesNo Is Nothing Then Return False
        Select Case UCase(YesNo)
            Case "Y", "YES", "T", "TRUE"
                Return True
        End Select
        Return False

    End Function

    Friend Enum FavoriteProcessing
        add = 1
        remove = 2
        removeall = 3
    End Enum

#Region " ---- Begin Code for VideoMPlayer ---- "


    Private WithEvents _fSelectVideo2 As frmSelectVideo
    Private _JumpToTimeIndex As Integer

    Private Sub _fSelectVideo2_TimeIndex(ByVal TimeIndex As Integer) Handles _fSelectVideo2.TimeIndex
        _JumpToTimeIndex = TimeIndex
    End Sub


    Private Sub _VideoMPlayer_ChangeTimeIndex(ByVal VideoIndex As Integer) Handles _VideoMPlayer.ChangeTimeIndex

        ' The Static flag stops a second ChangeTimeIndex from opening another dialog while one is
        ' showing.
        Static ShowingForm As Boolean = False

        If Not ShowingForm Then
            ShowingForm = True

            _mainForm.Enabled = False
            _fSelectVideo2 = New frmSelectVideo
            _fSelectVideo2.SetUpTimeIndex(_HELPDOCS(VideoIndex).ShortDesc & vbCrLf & vbCrLf & _HELPDOCS(VideoIndex).LongDescAll)
            _fSelectVideo2.AddTimeIndex(CStr(VideoIndex), "0:00:00", "", "Show Full Video")
            ' After a first entry that plays from 0:00:00, adds every Time-type line whose MY_ID
            ' equals the video's. Each entry is keyed by its index in _HELPDOCS, written as text.
            For x As Integer = 0 To _HELPDOCS.Count - 1
                If _HELPDOCS.MatchLineType(_HELPDOCS(x).Line_Type, clsDocumentProcessing.DocLineType.Time) Then
                    If _HELPDOCS(VideoIndex).MY_ID = _HELPDOCS(x).MY_ID Then
                        _fSelectVideo2.AddTimeIndex(CStr(x), _HELPDOCS(x).TimeStart, _HELPDOCS(x).TimeEnd, _HELPDOCS(x).ShortDesc)
                    End If
                End If
            Next
            ' Reset before the dialog, so closing it without a choice leaves -1 and pauses the
            ' player instead of jumping. Any chosen value is used as an index into _HELPDOCS for
            ' the start and end times.
            _JumpToTimeIndex = -1
            _fSelectVideo2.InitialSort()
            _fSelectVideo2.ShowDialog()
            _fSelectVideo2.Dispose()
            If _JumpToTimeIndex > -1 Then
                ShowSelectedVideo(_HELPDOCS(VideoIndex), _HELPDOCS(_JumpToTimeIndex).TimeStart, _HELPDOCS(_JumpToTimeIndex).TimeEnd, VideoIndex, True)
            Else
                _VideoMPlayer.PauseClicked()
            End If
            _mainForm.Enabled = True
            ShowingForm = False
        End If

    End Sub

    Private Sub ShowSelectedVideo(ByVal DocInfo As clsDocument, ByVal TimeStart As String, ByVal TimeEnd As String, ByVal docidx As Integer, ByVal HasIndexes As Boolean)

        WriteLog("modglobal - ShowSelectedVideo - DocInfo myid>" & DocInfo.MY_ID)
        ' Any exception from playing, showing or focusing the player is caught and dropped, so
        ' callers get no error.
        Try

            _VideoMPlayer.PlayVideo(DocInfo.FileLocation, TimeStart, TimeEnd, True, False, docidx, HasIndexes)
            Try
                _VideoMPlayer.Show()
                _VideoMPlayer.Focus()
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try

    End Sub

#End Region


End Module
