' Main window of the help client. A tree of LinkNode entries on the left decides what happens on
' the right: a search panel for documents, keys, videos, usersecs or announcements is shown in the
' right split panel, or a browser or help request is started instead. Load fetches the link nodes,
' sets their security flags, builds the tree from their category fields and simulates a click on
' the first node. Each later click, Enter key or public Show* call runs through
' HandleLinkNodeDblClick, which hides the other panels with RemoveUserControls and creates the
' wanted user control on first use. Menu and toolbar clicks funnel into HandleMenuItemClick, which
' acts on whichever panel is visible. Window size, position and options are read from and queued
' back to the server settings store, favorites live in a shared dictionary mirrored to a menu and
' a text file, and a shared timer animates a status-strip slogan and triggers the latest-content
' and announcement prompts.
Imports System.IO

Imports TELTANORSystem
Imports TELTANORSystem.clsDocumentProcessing
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.QSSXDSProxy
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines


''' <summary>
''' Implements ITerminator so the shared framework can end the process through TerminateApplication.
''' </summary>
Public Class frmMain
Implements TELTANORSystem.TELTANORNetBase.ITerminator

#Region "Class Variables"
    Private _IsSearching As Boolean = False
    Private _MouseUpPending As Boolean
    ''' <summary>
    ''' Created in setUpStatusStrips during Load; DisplayStatus, the progress handlers and the
    ''' shared timer all write through it, and DisplayStatus swallows the failure if it is called
    ''' earlier.
    ''' </summary>
    Private _SSManager As TELTANORNetBase.TELTANORStatusStripManager
    Private tspStatus As ToolStripProgressBar
    ''' <summary>
    ''' Set by every tree click, Enter key and double click just before dispatch; Resize reads it to
    ''' decide whether the caption falls back to the plain title.
    ''' </summary>
    Private _selectedNode As LinkNode
    ''' <summary>
    ''' Filled once in the constructor from a fixed array of ten menus, toolbar buttons, menu items
    ''' and the tree.
    ''' </summary>
    Private _controlsToBeDisabledDuringSearching As System.ComponentModel.Component() = Nothing
    ''' <summary>
    ''' Shared and WithEvents, so one timer serves the process; its Tick handler is Shared as well
    ''' and reaches the form instance through EntryPoint._mainForm.
    ''' </summary>
    Private Shared WithEvents _tmrSMAC As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Shared array of every loaded link node: EnforceGlobalSecurity sets their flags, SetupTree
    ''' builds the tree from them and ShowMain scans them by MasterFileID.
    ''' </summary>
    Private Shared _LinkNodes As LinkNode() = Nothing
    ''' <summary>
    ''' Set by any key-down in the tree and cleared by every key-up, so treeAP_KeyUp can tell
    ''' whether the Enter press began in the tree.
    ''' </summary>
    Private EnterKey As Boolean

    ''' <summary>
    ''' Each panel control is created by its Show* routine the first time its tree entry is
    ''' activated, so any of these can still be Nothing; code outside the Show* routines checks for
    ''' Nothing or relies on a surrounding Try.
    ''' </summary>
    Friend WithEvents _ctrlucAnnounce As ucAnnounce
    Friend WithEvents _ctrlucVideo As ucVideo
    Friend WithEvents _ctrlucUsersec As ucUsersec
    Friend WithEvents _ctrlucSearch As ucSearch
    Friend WithEvents _ctrlucKeySearch As ucKeys

#End Region 'Class Variables

    Public Sub New()
        InitializeComponent()
        Application.EnableVisualStyles()
        ' EnableAllowFocusChange lets focus leave a control whose validation fails instead of
        ' trapping the user there.
        AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        ' Fills _controlsToBeDisabledDuringSearching once, before Load runs.
        InitControlsToBeDisabledInSearchMode()
    End Sub

#Region "Properties"

    Public ReadOnly Property SelectedNode() As LinkNode
        Get
            Return _selectedNode
        End Get
    End Property

#End Region 'Properties

    Private Sub frmMain_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus
    End Sub

    ''' <summary>
    ''' After first display the form is hidden; ShowSurvey is one of the routines that sets Visible
    ''' back to True.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Me.Visible = False
            ' When the form is not kept off-screen, restores the Top recorded by Load or Resize.
            If Not _MainFormHide Then
                Me.Top = _MainFormTop
            End If


            ' get system favorites from global favorites collection
            RebuildDocFavorites()

        Catch ex As Exception

        End Try
    End Sub

#Region "Form Control Methods"
    ''' <summary>
    ''' End inside Finally terminates the process even when closing the QCC connection throws.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            TELTANORSystem.TELTANORNetBase.TELTANORClass.TELTANORCloseQCC()
        Catch ex As Exception
        Finally
            End
        End Try
    End Sub

    ''' <summary>
    ''' Closing is always cancelled: the window and any PDF reader are hidden, the viewer choice is
    ''' saved to user settings, and the window settings are queued and sent to the server. Exit
    ''' therefore only hides the form, and ClearAllDocuments follows its Close with End to actually
    ''' stop.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        If _PDFReaderAll IsNot Nothing Then
            _PDFReaderAll.Hide()
            _PDFReaderAll.Visible = False
        End If

        My.Settings.UseClassicViewer2 = tsmOLDAdobeReader.Checked
        My.Settings.Save()
        ' Lets pending window messages run so the hide takes effect before the settings are sent.
        Application.DoEvents()
        e.Cancel = True
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Order matters: the status strip must exist before progress handlers and status messages,
    ''' security must be applied before the tree is built, and saved window settings are applied
    ''' last.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TELTANORSystem.TELTANORNetBase.TELTANORGlobal.CloseProgress()
        ' Creates _SSManager, which RegisterEventDelegates' handlers and DisplayStatus need.
        setUpStatusStrips()
        RegisterEventDelegates()
        DisplayStatus("Application initialized")
        Application.DoEvents()
        SetupMenuIcons()
        SetupIcons()
        ' load tree definition and icondef
        SetUpOtherIcons()
        ' Fetches all USERSEC records into _dicUSERSEC through the proxy before the tree is built.
        _dicUSERSEC = QSSXDSProxy.USERSECRequestAll(New TELTANORSystem.Databases.QSSCUSTM.USERSEC256(Nothing), ServerDataType, False)


        Panel1.BringToFront()

        ' The lower-cased CID 'qs' unhides the key-file and load-all menu items and raises the
        ' help access level to 9.
        If CID.ToLower = "qs" Then
            tsmCreateKeyFile.Visible = True
            tsmLoadAll.Visible = True
            __GlobalUserHelpAccessLevel = 9
        End If

        ' get array list of upperpart lines and docs\ups from qsh2sql
        If _HELPMD_RAW IsNot Nothing Then _LinkNodes = LinkNode.RetrieveLoaded()

        'enforce global security on linknodes to determine 
        EnforceGlobalSecurity()


        ' Only the exact stored text 'True' checks the item; any other value, or the default
        ' 'False', leaves it unchecked. ApplySettings repeats this read.
        tsmIncludeTechnicalDocs.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "frmMain-INCTECH1".ToLower, "False") = "True", True, False)

        ' SetupTree ends by simulating a click on the first root node, which opens that entry's
        ' panel.
        SetupTree(_LinkNodes, True)
        ' pre-clicked code is in SetupTree
        SetTreeCursor()

        ' Re-enables the two toolbar buttons; their menu twins follow through
        ' CentralEnabledChangedHandler.
        EnableDisableMenuKeys(True)
        ApplySettings()

        ' Off-screen mode: the Top set by ApplySettings is kept in _MainFormTop and the form is
        ' pushed 100 pixels below the primary screen, e.g. to 1180 on a 1080-pixel-high screen, so
        ' it runs without being seen.
        If _MainFormHide Then
            _MainFormTop = Me.Top
            Me.Top = Screen.PrimaryScreen.Bounds.Height + 100
        End If
        ' The new viewer is the default; the saved classic-viewer setting may flip it, and when
        ' Adobe is not found the new viewer is forced and both items are locked.
        tsmNewPDFViewer.Checked = True
        tsmOLDAdobeReader.Checked = False

        Try
            If My.Settings.UseClassicViewer2 Then
                tsmNewPDFViewer.Checked = False
                tsmOLDAdobeReader.Checked = True

            End If
        Catch ex As Exception

        End Try

        If Not __Adobe_Found Then
            tsmOLDAdobeReader.Checked = False
            tsmOLDAdobeReader.Enabled = False
            tsmNewPDFViewer.Checked = True
            tsmNewPDFViewer.Enabled = False
        End If

        Try
            ' First tick after 3000 ms; the tick handler then drops the interval to 300 ms for the
            ' slogan animation.
            _tmrSMAC.Interval = 3000
            _tmrSMAC.Start()
            AddStatus(1, "frmmain load start tmrsmac")
        Catch ex As Exception

        End Try


    End Sub


    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not _MainFormHide Then
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                ' Enforces a minimum of 650 by 910 in the normal window state, or the screen size
                ' minus 10 when the screen is smaller; e.g. a 600-pixel-high screen gives a height
                ' of 590.
                If Me.Height < 650 Then
                    If Screen.PrimaryScreen.Bounds.Height > 650 Then
                        Me.Height = 650
                    Else
                        Me.Height = Screen.PrimaryScreen.Bounds.Height - 10
                    End If
                End If
                If Me.Width < 910 Then
                    If Screen.PrimaryScreen.Bounds.Width > 910 Then
                        Me.Width = 910
                    Else
                        Me.Width = Screen.PrimaryScreen.Bounds.Width - 10
                    End If
                End If
                ' Pulls the window back to 1 when its top or left is below 1 or past the primary
                ' screen's edge.
                If Me.Top < 1 Or Me.Top > Screen.PrimaryScreen.Bounds.Height Then
                    Me.Top = 1
                End If
                If Me.Left < 1 Or Me.Left > Screen.PrimaryScreen.Bounds.Width Then
                    Me.Left = 1
                End If
                ' Recorded so frmMain_Shown and Load can restore this Top later.
                _MainFormTop = Me.Top
            End If

            ' With no node selected, or a node without MasterFileID, the caption falls back to the
            ' plain title, adding the user's number and name when a number is set; other nodes
            ' keep the caption HandleLinkNodeDblClick gave them.
            If _selectedNode Is Nothing Then
                If UserDiNo.Trim.Length < 1 Then
                    SetupFormCaption(Me, "ZalnoNia", "", "TELTANOR/OASIS")
                Else
                    SetupFormCaption(Me, "ZalnoNia", UserDiNo & " - " & UserDiName, "TELTANOR/OASIS")
                End If
            Else
                If String.IsNullOrEmpty(Trim(_selectedNode.MasterFileID)) Then
                    If UserDiNo.Trim.Length < 1 Then
                        SetupFormCaption(Me, "ZalnoNia", "", "TELTANOR/OASIS")
                    Else
                        SetupFormCaption(Me, "ZalnoNia", UserDiNo & " - " & UserDiName, "TELTANOR/OASIS")
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every listed toolbar button and menu item shares HandleMenuItemClick, which tells them apart
    ''' by name, so a tsb button and its tsm twin do the same thing.
    ''' </summary>
    Private Sub CentralMenuClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrintScreen.Click, _
tsmPrintScreen.Click, tsbClearSelection.Click, tsmClearSelection.Click, tsmExit.Click, _
tsmShowStatus.Click, tsmClearSettings.Click, tsmClearAllDocuments.Click, tsmTreeMaintenance.Click, tsmShowDocumentsFolder.Click, _
 tsbOpenDocument.Click, tsmOpenDocument.Click, tsmGridOutput.Click, tsbGridOutput.Click, _
tsmIncludeTechnicalDocs.Click, tsmViewVideoInfo.Click, tsmCreateKeyFile.Click, tsmCreateFolder.Click, tsmDeleteFolder.Click

        ' handle click events in the Help Central menu.
        HandleMenuItemClick(sender, e)
    End Sub


#End Region 'Form Control Methods

#Region "Tree capture and nav code"

    Private Sub treeAP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeAP.KeyDown
        EnterKey = True
    End Sub


    ''' <summary>
    ''' Acts only when an Enter key-up follows a key-down seen by the tree, so an Enter pressed in
    ''' another control and released over the tree is ignored; the flag is cleared on every key-up.
    ''' </summary>
    Private Sub treeAP_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeAP.KeyUp
        If e.KeyCode <> Keys.Enter Or EnterKey = False Then
            EnterKey = False
            Exit Sub
        Else
            EnterKey = False
        End If
        ' The Enter target is the tree's current SelectedNode, not a node under the mouse.
        Dim tv As TreeView = CType(sender, TreeView)
        Dim tn As TreeNode = tv.SelectedNode
        DisplayStatus(Nothing)
        ' TryCast skips plain TreeNodes that are not LinkNode entries.
        Dim LN As LinkNode = TryCast(tn, LinkNode)
        If LN IsNot Nothing Then
            _selectedNode = LN
            HandleLinkNodeDblClick(LN)
        End If
    End Sub


    ''' <summary>
    ''' A single click already opens the node; the double-click handler below runs the same steps
    ''' again on the selected node.
    ''' </summary>
    Private Sub treeAP_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeAP.NodeMouseClick
        Dim tn As TreeNode = e.Node
        DisplayStatus(Nothing)
        Dim LN As LinkNode = TryCast(tn, LinkNode)
        If LN IsNot Nothing Then
            _selectedNode = LN
            HandleLinkNodeDblClick(LN)
        End If
    End Sub

    Private Sub treeAP_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeAP.NodeMouseDoubleClick
        Dim tv As TreeView = CType(sender, TreeView)
        Dim tn As TreeNode = tv.SelectedNode
        DisplayStatus(Nothing)
        Dim LN As LinkNode = TryCast(tn, LinkNode)
        If LN IsNot Nothing Then
            _selectedNode = LN
            HandleLinkNodeDblClick(LN)
        End If
    End Sub

    ''' <summary>
    ''' Routes an activated node: flag 'o' becomes an open help request, flag 'u' (except the
    ''' 'announce' module) opens DESCorURL in the browser, and everything else is chosen by
    ''' MasterFileID, which either shows a search panel or starts a browser page.
    ''' </summary>
    Private Sub HandleLinkNodeDblClick(ByVal LN As LinkNode)
        If LN IsNot Nothing Then
            If UserDiNo.Trim.Length < 1 Then
                SetupFormCaption(Me, LN.Text, "ZalnoNia", "TELTANOR/OASIS")
            Else
                SetupFormCaption(Me, LN.Text, UserDiNo & " - " & UserDiName, "TELTANOR/OASIS")

            End If
            ' Load All is disabled on every activation and only re-enabled by the US01, VC01, AN01
            ' and HC01 branches.
            tsmLoadAll.Enabled = False
            If LN.ModuleOrTaskFlag.ToLower = "o" Then
                HelpAddRequest("open", LN.DESCorURL, "", "")
            ElseIf LN.ModuleOrTaskFlag.ToLower = "u" And LN.ModuleOrTaskName.Trim.ToLower <> "announce" Then
                EnableDisableMenuKeys(False)
                RemoveUserControls()
                Label1.Text = "Please wait:" & vbNewLine & "'" & LN.Description.Trim & "' will be displayed in the default browser"
                AddToHelpLogFile("ShowURL Name:" & LN.DESCorURL)

                ' When the node carries a URL_PASSWORD, the login details are shown in a message
                ' box before the browser starts.
                If LN.URL_PASSWORD.Trim.Length > 0 Then
                    MessageBox.Show("'" & LN.Description.Trim & "' will be displayed in the default browser." & vbNewLine & vbNewLine & "If prompted, the user name is 'helpweb' and password is '" & LN.URL_PASSWORD.TrimEnd & "'", "Open " & LN.Description.Trim, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Try
                    ' Starts the browser returned by GetDefaultBrowser with the URL as its
                    ' argument; a failure to start is swallowed, so the user only sees the wait
                    ' label.
                    Dim ps As New ProcessStartInfo(GetDefaultBrowser(), LN.DESCorURL)
                    Dim x = New Process With {.StartInfo = ps}
                    x.Start()
                Catch ex As Exception
                End Try


            Else

                Select Case Trim(LN.MasterFileID)
                    Case "US01"
                        EnableDisableMenuKeys(True)
                        ' Keeps the panel about to be shown and hides every other visible one
                        ' before it is displayed.
                        RemoveUserControls("ucUsersec")
                        ShowUsersecSearchControl()
                        tsmLoadAll.Enabled = True

                    Case "VC01"
                        EnableDisableMenuKeys(True)
                        RemoveUserControls("ucVideo")
                        ShowVideoSearchControl()
                        tsmLoadAll.Enabled = True
                    Case "AN01"
                        EnableDisableMenuKeys(True)
                        RemoveUserControls("ucAnnounce")
                        ShowAnnounceSearchControl()
                        tsmLoadAll.Enabled = True
                    Case "HC01"
                        EnableDisableMenuKeys(True)
                        RemoveUserControls("ucSearch")
                        ShowhelpSearchControl()
                        tsmLoadAll.Enabled = True

                    ' Unlike the other panel branches, the key search does not re-enable Load All.
                    Case "HC02"
                        EnableDisableMenuKeys(True)
                        RemoveUserControls("ucKeys")
                        ShowKeySearchControl()


                    Case "HC03"
                        EnableDisableMenuKeys(False)
                        RemoveUserControls()
                        Label1.Text = "Please wait:" & vbNewLine & "'" & LN.Description.Trim & "' will be displayed in the default browser"
                        AddToHelpLogFile("ShowURL Name:" & "https://www.vendor.example")

                        Try
                            Dim ps As New ProcessStartInfo(GetDefaultBrowser(), "https://www.vendor.example")
                            Dim x = New Process With {.StartInfo = ps}
                            x.Start()
                        Catch ex As Exception
                        End Try

                    ' HC04 and HC05 both send feedback; SendFeedback marks HC04 as a document
                    ' error.
                    Case "HC04", "HC05" 'send feedback
                        EnableDisableMenuKeys(False)
                        RemoveUserControls()
                        SendFeedback(LN)

                    Case "HC06"
                        EnableDisableMenuKeys(False)
                        RemoveUserControls()
                        ' The login note is shown both in the wait label and in a message box
                        ' before the browser starts.
                        Label1.Text = "Please wait:" & vbNewLine & "'" & LN.Description.Trim & "' will be displayed in the default browser." & vbNewLine & vbNewLine & "If prompted, the user name is 'helpweb' and password is '<password>'"
                        AddToHelpLogFile("ShowURL Name:" & "https://www.vendor.example/devchanges")
                        MessageBox.Show("'" & LN.Description.Trim & "' will be displayed in the default browser." & vbNewLine & vbNewLine & "If prompted, the user name is 'helpweb' and password is '<password>'", "Open " & LN.Description.Trim, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Try
                            Dim ps As New ProcessStartInfo(GetDefaultBrowser(), "https://www.vendor.example/devchanges")
                            Dim x = New Process With {.StartInfo = ps}
                            x.Start()
                        Catch ex As Exception
                        End Try

                    ' Any other code hides all panels and clears the wait label.
                    Case Else
                        RemoveUserControls()
                        Label1.Text = ""
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects client, server and user details and opens the browser on the feedback form with
    ''' them in the query string; HC04 sends DOCERR as the command type, anything else FEEDBACK.
    ''' </summary>
    Private Sub SendFeedback(ByVal LN As LinkNode)
        ' Last-write time of the running executable, converted to text in the current culture.
        Dim CODEDate As String = FileDateTime(Application.ExecutablePath)
        Dim AssemblyName As String = My.Application.Info.AssemblyName
        Dim AssemblyVersionNumber As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision


        ' Fixed-width slices of the server version string: characters 1 to 8 and 11 to 17 with
        ' trailing spaces trimmed, then 20 characters from position 30, joined by spaces.
        Dim AppVersion As String = RTrim(Mid(ServerVersionInfo, 1, 8)) & " " & RTrim(Mid(ServerVersionInfo, 11, 7)) & " " & Mid(ServerVersionInfo, 30, 20)
        Dim XDSVersion As String = RTrim(Mid(ServerVersionXDSInfo, 1, 8)) & " " & RTrim(Mid(ServerVersionXDSInfo, 11, 7)) & " " & Mid(ServerVersionXDSInfo, 30, 20)


        Dim UserNameText As String = RTrim(UserName)
        Dim UserDistributor As String = UserDiNo
        Dim UserSiteText As String = UserSite
        Dim UserYearText As String = UserYear
        Dim ServerUserNameText As String = RTrim(ServerUserName)
        Dim ServerText As String = Server
        Dim PortText As String = Port
        ' Text under the '$version' line of the update package file; Nothing when the file cannot
        ' be opened, '' when the line is absent.
        Dim CompleteVersion = GetFieldFromPackage(TELTANORPathDataRoot & "\Updates\package.txt", "$version")


        Dim CMDType As String = "FEEDBACK"
        If LN.MasterFileID = "HC04" Then CMDType = "DOCERR"

        Label1.Text = "Please wait:" & vbNewLine & "'" & LN.Description.Trim & "' will be displayed in the default browser"
        AddToHelpLogFile("ShowURL Name:" & "https://www.vendor.example/qccfeedback/submit.cgi -- " & LN.MasterFileID)

        Try
            ' Each field is written as '|Name%value' after the CMDTYPE pair, with values
            ' URL-encoded by _VideoViewer.WEBUrlEncode; CID is lower-cased but not encoded.
            Dim EncodedOut = "|CID%" & TELTANORSystem.TELTANORNetBase.TELTANORClass.CID.ToLower & "|Username%" & _VideoViewer.WEBUrlEncode(UserNameText) & "|PackageVersion%" & _VideoViewer.WEBUrlEncode(CompleteVersion) & "|Dist%" & _VideoViewer.WEBUrlEncode(UserDistributor) & "|Site%" & _VideoViewer.WEBUrlEncode(UserSiteText) & "|Year%" & _VideoViewer.WEBUrlEncode(UserYearText) & "|ServerUsername%" & _VideoViewer.WEBUrlEncode(ServerUserNameText) & "|ClientApp%" & _VideoViewer.WEBUrlEncode(AssemblyName) & "|ClientAPPVersion%" & _VideoViewer.WEBUrlEncode(AssemblyVersionNumber) & "|ClientAPPVersionDate%" & _VideoViewer.WEBUrlEncode(CODEDate) & "|AppVersion%" & _VideoViewer.WEBUrlEncode(AppVersion) & "|XDSVersion%" & _VideoViewer.WEBUrlEncode(XDSVersion) & "|Server%" & _VideoViewer.WEBUrlEncode(ServerText) & "|Port%" & _VideoViewer.WEBUrlEncode(PortText)

            ' The whole string goes to the browser as one argument; a failure to start is
            ' swallowed.
            Dim ps As New ProcessStartInfo(GetDefaultBrowser(), "https://www.vendor.example/qccfeedback/submit.cgi?CMDTYPE%" & CMDType & EncodedOut)
            Dim x = New Process With {.StartInfo = ps}
            x.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the lines that follow the first line mentioning FieldName, up to the next line
    ''' starting with '$'. Example: lines '$version', '1.2', '3', '$date' give '1.2', a newline,
    ''' then '3'.
    ''' </summary>
    Private Function GetFieldFromPackage(ByVal FileName As String, ByVal FieldName As String) As String
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim fieldfound As Boolean
        Dim fieldoutput As String = ""
        Dim StreamLine As String

        Try
            ' Returning Nothing here lets callers tell an unreadable file apart from a missing
            ' field, which yields ''.
            fs = New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Catch e As Exception
            Return Nothing
        End Try
        Try
            sr = New StreamReader(fs)
        Catch e As Exception
            Return Nothing
        End Try
        Try
            While Not sr.EndOfStream
                StreamLine = sr.ReadLine()
                If fieldfound = True Then
                    ' A line whose first character is '$' starts the next field and ends the
                    ' capture.
                    If InStr(Mid(StreamLine, 1, 1), "$") > 0 Then
                        Exit While
                    Else
                        ' A newline is added only once fieldoutput holds non-space text, so
                        ' leading blank lines are not separated; RTrim leaves vbNewLine unchanged
                        ' since it strips only spaces.
                        If Len(RTrim(fieldoutput)) > 0 Then fieldoutput = fieldoutput & RTrim(vbNewLine)
                        fieldoutput = fieldoutput & StreamLine
                    End If
                Else
                    ' Case-insensitive substring test, so a line holding the field name anywhere
                    ' starts the capture, not only a line that begins with it.
                    If InStr(LCase(StreamLine), LCase(FieldName)) > 0 Then
                        fieldfound = True
                    End If
                End If
            End While
        Catch e As Exception
        End Try
        ' Reader and stream are closed separately, each ignoring its own failure, so the result is
        ' returned even when closing throws.
        Try
            sr.Close()
        Catch e As Exception
        End Try
        Try
            fs.Close()
        Catch e As Exception
        End Try
        Return fieldoutput
    End Function
#End Region

#Region "Main Routines"

#Region "Key Search Window"
    Public Property CtrlKeySearch As ucKeys
        Get
            Return _ctrlucKeySearch
        End Get
        Private Set(ByVal Value As ucKeys)
            _ctrlucKeySearch = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates the key panel on first use, adding it to Panel1 and setting up its grid once; later
    ''' calls only show it and bring it to the front. Panel2 is collapsed so the panel fills the
    ''' area, and the Hide routines reopen it.
    ''' </summary>
    Private Sub ShowKeySearchControl()
        Dim NewControl As Boolean = False
        If CtrlKeySearch Is Nothing Then
            CtrlKeySearch = New ucKeys()
            NewControl = True
        End If

        ' The shared Open menu item is relabelled for each panel, and View Video Info is shown
        ' only with the video panel.
        tsmOpenDocument.Text = "&Open Key"
        tsmViewVideoInfo.Visible = False
        With SplitContainer2
            .Panel2Collapsed = True
            Try
                If NewControl Then ' add new items
                    .Panel1.Controls.Add(CtrlKeySearch)
                    CtrlKeySearch.SetupHelpDocsGrid()
                End If
                CtrlKeySearch.Visible = True
                CtrlKeySearch.BringToFront()
            Catch ex As Exception
            End Try
        End With

    End Sub

#End Region

#Region "Announcement Window"

    Public Property CtrlAnnounceSearch As ucAnnounce
        Get
            Return _ctrlucAnnounce
        End Get
        Private Set(ByVal Value As ucAnnounce)
            _ctrlucAnnounce = Value
        End Set
    End Property

#End Region

#Region "Videos Window"

    Public Property CtrlVideoSearch As ucVideo
        Get
            Return _ctrlucVideo
        End Get
        Private Set(ByVal Value As ucVideo)
            _ctrlucVideo = Value
        End Set
    End Property
    ''' <summary>
    ''' Same first-use pattern as the key panel, but setting up the video grid and showing the View
    ''' Video Info item.
    ''' </summary>
    Private Sub ShowVideoSearchControl()
        Dim NewControl As Boolean = False
        If CtrlVideoSearch Is Nothing Then
            CtrlVideoSearch = New ucVideo()

            NewControl = True
        End If

        tsmOpenDocument.Text = "&View Video [F3]"
        tsmViewVideoInfo.Visible = True

        With SplitContainer2
            .Panel2Collapsed = True
            Try
                If NewControl Then ' add new items
                    .Panel1.Controls.Add(CtrlVideoSearch)
                    CtrlVideoSearch.SetupVideoGrid()
                End If
                CtrlVideoSearch.Visible = True
                ' DoEvents around BringToFront lets the newly shown panel paint before the routine
                ' returns.
                Application.DoEvents()
                CtrlVideoSearch.BringToFront()
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End With


    End Sub
#End Region

#Region " Announce Window"
    ''' <summary>
    ''' Same first-use pattern; unlike the other panels it leaves the Open item's text and the View
    ''' Video Info item as the previous panel set them.
    ''' </summary>
    Private Sub ShowAnnounceSearchControl()
        Dim NewControl As Boolean = False
        If CtrlAnnounceSearch Is Nothing Then
            CtrlAnnounceSearch = New ucAnnounce
            NewControl = True
        End If

        With SplitContainer2
            .Panel2Collapsed = True
            Try
                If NewControl Then ' add new items
                    .Panel1.Controls.Add(CtrlAnnounceSearch)
                    CtrlAnnounceSearch.SetupAnnounceGrid()
                End If
                CtrlAnnounceSearch.Visible = True
                Application.DoEvents()
                CtrlAnnounceSearch.BringToFront()
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End With

    End Sub
#End Region

#Region " Show "
    ''' <summary>
    ''' Opens the panel that fits ProgramID by simulating a tree click; each attempt runs in its own
    ''' Try, and the later attempt runs only when the earlier one found no match.
    ''' </summary>
    Public Sub ShowMain(ByVal ProgramID As String)
        Try
            ' Blank ProgramID: finds the HC01 link node and clicks the root node with the same
            ' Name, which opens the document search panel. Only root nodes are compared.
            If ProgramID.Trim.Length < 1 Then

                For Each LN As LinkNode In _LinkNodes
                    If LN.MasterFileID = "HC01" Then
                        Try
                            For Each TN As TreeNode In treeAP.Nodes
                                If treeAP.Nodes(TN.Index).Name = LN.Name Then
                                    treeAP.SelectedNode = TN
                                    treeAP.EndUpdate()
                                    treeAP.Focus()
                                    ' The simulated left click sets _selectedNode and dispatches
                                    ' through HandleLinkNodeDblClick just as a user click would.
                                    treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))
                                    Exit Sub
                                End If
                            Next

                        Catch ex As Exception

                        End Try

                    End If
                Next

            End If
        Catch

        End Try


        Try


            ' 'surv' opens the root node matching the AN01 link node, which shows the
            ' announcements panel; ShowSurvey relies on this.
            If "surv" = ProgramID.Trim.ToLower Then

                For Each LN As LinkNode In _LinkNodes
                    If LN.MasterFileID = "AN01" Then
                        Try
                            For Each TN As TreeNode In treeAP.Nodes
                                If treeAP.Nodes(TN.Index).Name = LN.Name Then
                                    treeAP.SelectedNode = TN
                                    treeAP.EndUpdate()
                                    treeAP.Focus()
                                    treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))
                                    Exit Sub
                                End If
                            Next

                        Catch ex As Exception

                        End Try

                    End If
                Next

            End If
        Catch

        End Try

        ' show a document 
        Try
            ' Otherwise, or when nothing matched above, opens the leaf 'All Documents' child of a
            ' root whose Name contains 'Documentation' and passes ProgramID to the search panel; a
            ' blank ProgramID that fell through is passed as ''.
            For Each TN As TreeNode In treeAP.Nodes
                If TN.Nodes.Count > 0 Then
                    If treeAP.Nodes(TN.Index).Name.Contains("Documentation") Then
                        For Each tn2 As TreeNode In treeAP.Nodes(TN.Index).Nodes

                            If tn2.Nodes.Count = 0 And tn2.Name.Contains("All Documents") Then

                                treeAP.SelectedNode = tn2
                                treeAP.EndUpdate()
                                treeAP.Focus()
                                treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))
                                ' _ctrlucSearch exists only if that click reached the HC01 branch;
                                ' if it is still Nothing the call throws and the Catch ends the
                                ' routine.
                                _ctrlucSearch.ShowProgram(ProgramID)
                                Exit Sub
                            End If
                        Next

                    End If
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the first root leaf whose Name contains 'Video' (SetupTree never prunes these), ticks
    ''' all five video type filters, clears the search, rebuilds the grid and asks the panel to show
    ''' VideoID for ProgramID.
    ''' </summary>
    Public Sub ShowVideo(VideoID As String, ProgramID As String)
        EntryPoint.WriteLog("ShowVideo videoid>" & VideoID & "<programID>" & ProgramID)
        Try
            For Each TN As TreeNode In treeAP.Nodes
                If TN.Nodes.Count = 0 Then
                    If treeAP.Nodes(TN.Index).Name.Contains("Video") Then
                        treeAP.SelectedNode = TN
                        treeAP.EndUpdate()
                        treeAP.Focus()
                        treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))
                        ' Depends on the click above having created _ctrlucVideo; if it did not,
                        ' the Catch swallows the failure.
                        _ctrlucVideo.qcbVideoHowTo.Checked = True
                        _ctrlucVideo.qcbVideoQuikTip.Checked = True
                        _ctrlucVideo.qcbVideoDemo.Checked = True
                        _ctrlucVideo.qcbVideoUnknown.Checked = True
                        _ctrlucVideo.qcbVideoTraining.Checked = True

                        _ctrlucVideo.ClearSearch()
                        _ctrlucVideo.SetupVideoGrid()
                        _ctrlucVideo.ShowVideo(VideoID, ProgramID)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the usersec panel through its root leaf and shows the usersecs for ProgramID with a
    ''' blank usersec ID.
    ''' </summary>
    Public Sub ShowUsersecs(ProgramID As String)
        Try
            For Each TN As TreeNode In treeAP.Nodes
                If TN.Nodes.Count = 0 Then
                    If treeAP.Nodes(TN.Index).Name.Contains("Usersec") Then
                        treeAP.SelectedNode = TN
                        treeAP.EndUpdate()
                        treeAP.Focus()
                        treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))

                        _ctrlucUsersec.ShowUsersec("", ProgramID)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Usersec Window"
    Public Property CtrlUsersecSearch As ucUsersec
        Get
            Return _ctrlucUsersec
        End Get
        Private Set(ByVal Value As ucUsersec)
            _ctrlucUsersec = Value
        End Set
    End Property

    ''' <summary>
    ''' Same first-use pattern as the other panels, setting up the usersec grid and relabelling the
    ''' Open item.
    ''' </summary>
    Private Sub ShowUsersecSearchControl()
        Dim NewControl As Boolean = False
        If CtrlUsersecSearch Is Nothing Then
            CtrlUsersecSearch = New ucUsersec
            NewControl = True
        End If

        tsmOpenDocument.Text = "&Open Usersec"
        tsmViewVideoInfo.Visible = False

        With SplitContainer2
            .Panel2Collapsed = True
            Try
                If NewControl Then ' add new items
                    .Panel1.Controls.Add(CtrlUsersecSearch)
                    CtrlUsersecSearch.SetupUsersecGrid()
                End If
                CtrlUsersecSearch.Visible = True
                Application.DoEvents()
                CtrlUsersecSearch.BringToFront()
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Like ShowUsersecs but with a specific UsersecID, and without the EndUpdate and Focus calls.
    ''' </summary>
    Public Sub ShowUsersec(UsersecID As String, ProgramID As String)
        Try
            For Each TN As TreeNode In treeAP.Nodes
                If TN.Nodes.Count = 0 Then
                    If treeAP.Nodes(TN.Index).Name.Contains("Usersec") Then
                        treeAP.SelectedNode = TN
                        treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))

                        _ctrlucUsersec.ShowUsersec(UsersecID, ProgramID)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Search Window"
    Public Property CtrlhelpSearch As ucSearch
        Get
            Return _ctrlucSearch
        End Get
        Private Set(ByVal Value As ucSearch)
            _ctrlucSearch = Value
        End Set
    End Property

    ''' <summary>
    ''' Same first-use pattern, setting up the help documents grid; this is the panel HC01 opens and
    ''' ShowMain hands programs to.
    ''' </summary>
    Private Sub ShowhelpSearchControl()
        Dim NewControl As Boolean = False
        If CtrlhelpSearch Is Nothing Then
            CtrlhelpSearch = New ucSearch()
            NewControl = True
        End If

        tsmOpenDocument.Text = "&Open Document"
        tsmViewVideoInfo.Visible = False
        With SplitContainer2
            .Panel2Collapsed = True
            Try
                If NewControl Then ' add new items

                    .Panel1.Controls.Add(CtrlhelpSearch)
                    CtrlhelpSearch.SetupHelpDocsGrid()
                End If
                CtrlhelpSearch.Visible = True
                CtrlhelpSearch.BringToFront()
            Catch ex As Exception
            End Try
        End With

    End Sub

#End Region

#Region "RemoveUserControls"

    ''' <summary>
    ''' Hides every visible known panel and removes any unknown control from Panel1, leaving Label1
    ''' and the control named ControlNameToKeep; returns whether the kept control was found.
    ''' </summary>
    Private Function RemoveUserControls(Optional ByVal ControlNameToKeep As String = "") As Boolean

        ' hide any control beneath the top right screen
        Dim CancelHide As Boolean = False
        Dim ControlExists As Boolean = False
        Do
            ' With one control or fewer, normally just Label1, there is nothing to hide.
            If SplitContainer2.Panel1.Controls.Count > 1 Then
                For Each ctrl As Control In SplitContainer2.Panel1.Controls
                    CancelHide = False

                    Select Case ctrl.Name
                        ' Label1 is always left in place.
                        Case "Label1" 'do nothing

                        ' A control whose Name equals ControlNameToKeep is left as it is and marks
                        ' the kept panel as present.
                        Case ControlNameToKeep
                            ControlExists = True

                        Case Else
                            If ctrl.Equals(_ctrlucSearch) Then
                                If _ctrlucSearch.Visible Then
                                    HideQSSNETSearchControl()
                                    CancelHide = True
                                    ' Each change ends the scan with Exit For, since SendToBack
                                    ' reorders the collection and Remove changes it; the outer Do
                                    ' rescans until a pass changes nothing. Known panels that are
                                    ' already hidden stay in the panel.
                                    Exit For
                                End If
                            ElseIf ctrl.Equals(_ctrlucAnnounce) Then
                                If _ctrlucAnnounce.Visible Then
                                    HideQSSNETAnnounceSearchControl()
                                    CancelHide = True
                                    Exit For
                                End If

                            ElseIf ctrl.Equals(_ctrlucKeySearch) Then
                                If _ctrlucKeySearch.Visible Then
                                    HideQSSNETKeySearchControl()
                                    CancelHide = True
                                    Exit For
                                End If

                            ElseIf ctrl.Equals(_ctrlucVideo) Then
                                If _ctrlucVideo.Visible Then
                                    HideQSSNETVideoControl()
                                    CancelHide = True
                                    Exit For
                                End If

                            ElseIf ctrl.Equals(_ctrlucUsersec) Then
                                If _ctrlucUsersec.Visible Then
                                    HideQSSNETUsersecControl()
                                    CancelHide = True
                                    Exit For
                                End If

                            Else
                                ' Controls that are not one of the five known panels are removed
                                ' from the panel, not just hidden.
                                SplitContainer2.Panel1.Controls.Remove(ctrl)
                                CancelHide = True
                                Exit For
                            End If
                    End Select

                Next
            Else
                Exit Do

            End If
        Loop While CancelHide = True

        Return ControlExists

    End Function

#End Region

#Region "Enable/Disable Menu Keys"

    ''' <summary>
    ''' Only two toolbar buttons are toggled here; their menu twins follow through
    ''' CentralEnabledChangedHandler.
    ''' </summary>
    Private Sub EnableDisableMenuKeys(ByVal enable As Boolean)

        tsbClearSelection.Enabled = enable
        tsbGridOutput.Enabled = enable

    End Sub

    ''' <summary>
    ''' Reopens Panel2, which the Show routines collapse, then hides the panel and sends it to the
    ''' back; does nothing before the panel exists. The four routines below work the same way.
    ''' </summary>
    Private Sub HideQSSNETAnnounceSearchControl()
        If CtrlAnnounceSearch IsNot Nothing Then
            SplitContainer2.Panel2Collapsed = False
            CtrlAnnounceSearch.Visible = False
            CtrlAnnounceSearch.SendToBack()
        End If
    End Sub

    Private Sub HideQSSNETKeySearchControl()
        If CtrlKeySearch IsNot Nothing Then
            SplitContainer2.Panel2Collapsed = False
            CtrlKeySearch.Visible = False
            CtrlKeySearch.SendToBack()
        End If
    End Sub

    Private Sub HideQSSNETVideoControl()
        If CtrlVideoSearch IsNot Nothing Then
            SplitContainer2.Panel2Collapsed = False
            CtrlVideoSearch.Visible = False
            CtrlVideoSearch.SendToBack()
        End If
    End Sub

    Private Sub HideQSSNETUsersecControl()
        If CtrlUsersecSearch IsNot Nothing Then
            SplitContainer2.Panel2Collapsed = False
            CtrlUsersecSearch.Visible = False
            CtrlUsersecSearch.SendToBack()
        End If
    End Sub

    Private Sub HideQSSNETSearchControl()
        If CtrlhelpSearch IsNot Nothing Then
            SplitContainer2.Panel2Collapsed = False
            CtrlhelpSearch.Visible = False
            CtrlhelpSearch.SendToBack()
        End If
    End Sub

#End Region

#End Region

#Region "Settings Routines"

    ''' <summary>
    ''' Mirrors the item's Checked state into the flag SaveSettings reads on close;
    ''' HandleMenuItemClick also receives this click and takes no action for this name.
    ''' </summary>
    Private Sub mnuClearSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearSettings.Click
        If tsmClearSettings.Checked Then
            ClearSettingsOnExit = True
        Else
            ClearSettingsOnExit = False
        End If
    End Sub

#End Region

#Region "Help Menu"


    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        EntryPoint.ShowAbout() 'shared sub in Entry.vb
    End Sub

#End Region

#Region "CentralEnabledChangedHandler"

    ''' <summary>
    ''' Keeps each menu item's Enabled state in step with its toolbar twin, found by swapping the
    ''' 'tsb' prefix for 'tsm'; e.g. tsbGridOutput updates tsmGridOutput.
    ''' </summary>
    Private Sub CentralEnabledChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.EnabledChanged, _
tsbClearSelection.EnabledChanged, tsbGridOutput.EnabledChanged
        If sender Is Nothing Then
            Exit Sub
        End If
        Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
        Dim WantedMenuItemName As String = "tsm" & tsb.Name.Substring(3)
        Dim tsmFound As ToolStripMenuItem = Nothing

        ' Looks in every top-level menu's drop-down, so each item with that name is updated; top
        ' items that are not ToolStripMenuItem fail the cast and are skipped.
        For intI As Integer = 0 To mnuMain.Items.Count - 1
            Try
                ' Looking up a missing key returns Nothing, which the check below skips.
                tsmFound = CType(DirectCast(mnuMain.Items(intI), ToolStripMenuItem).DropDownItems(WantedMenuItemName), ToolStripMenuItem)
            Catch ex As Exception
                Continue For
            End Try
            If tsmFound IsNot Nothing Then
                tsmFound.Enabled = tsb.Enabled
            End If
        Next

    End Sub

#End Region

#Region "Printing"

#End Region

#Region "Security Routines"

    Private Sub InitControlsToBeDisabledInSearchMode()

        Dim nCount As Integer
        ' Components to disable while a search runs, in a fixed list of ten.
        Dim tempArray As System.ComponentModel.Component() = {mnuOptions, mnuReturnToReaderWindow, mnuReturnToViewerWindow, mnuHelp, tsbGridOutput, tsbPrintScreen, tsbClearSelection, tsmShowStatus, _
                                        tsmClearSettings, treeAP}
        nCount = tempArray.Length - 1
        ' ReDim to Length - 1 gives exactly Length slots for the copy that follows.
        ReDim _controlsToBeDisabledDuringSearching(0 To nCount)
        System.Array.Copy(tempArray, _controlsToBeDisabledDuringSearching, tempArray.Length)

    End Sub
    ''' <summary>
    ''' Sets SecurityFlag on every link node: with a usersec each node with a module or task flag
    ''' becomes 'R'; without one every node starts as 'W', and 'W' survives only when the global
    ''' flag is 'W'.
    ''' </summary>
    Private Sub EnforceGlobalSecurity()

        If _LinkNodes Is Nothing Then Exit Sub
        Dim MYGLOBALSECURITY As String
        MYGLOBALSECURITY = Trim(__GlobalSecurityFlag)
        If String.IsNullOrEmpty(MYGLOBALSECURITY) Then
            ' A blank global flag counts as read-only.
            MYGLOBALSECURITY = "R"
        End If


        Dim GotUsersec As Boolean = True
        ' When the usersec string starts with the literal five-character marker, no per-node
        ' lookup is done.
        If Mid(GetUserSecurity, 1, 5) = "XYZZY" Then GotUsersec = False
        SecurityRequestForModule("QSYSTEM", "ZalnoNia")
        For Each LN As LinkNode In _LinkNodes
            If GotUsersec = True Then
                SetLinkNodeSecFlag(LN)
            Else
                LN.SecurityFlag = "W"
            End If
            ' Any global flag other than 'W' turns a node's 'W' into 'R'.
            If LN.SecurityFlag IsNot Nothing AndAlso LN.SecurityFlag = "W" Then
                If MYGLOBALSECURITY IsNot Nothing AndAlso MYGLOBALSECURITY <> "W" Then LN.SecurityFlag = "R"
            End If
        Next

        ' Closes the progress display, as Load also does at its start.
        CloseProgress()
    End Sub

    ''' <summary>
    ''' Nodes with a blank ModuleOrTaskFlag return untouched; every other node ends up Enabled, not
    ''' Writable and flagged 'R'. For 'M' the module's flags are requested under its own name, for
    ''' 'T' the task's flags under ZalnoNia.
    ''' </summary>
    Private Sub SetLinkNodeSecFlag(ByRef LN As LinkNode)

        Dim FlagDirection As String
        Dim FlagCallName As String
        Dim ModuleSecurity As String
        Dim TaskSecurity As String
        FlagDirection = Trim(LN.ModuleOrTaskFlag)
        If FlagDirection = "" Then Exit Sub 'comment lines do not require security
        FlagCallName = Trim(LN.ModuleOrTaskName)
        If FlagDirection = "M" Then
            ModuleSecurity = SecurityRetrieveEnabledFlag("QSYSTEM", FlagCallName, "", True)
            TaskSecurity = SecurityRetrieveAccessFlag("QSYSTEM", FlagCallName, "", True)
        ElseIf FlagDirection = "T" Then
            ModuleSecurity = SecurityRetrieveEnabledFlag("QSYSTEM", "ZalnoNia", FlagCallName, False)
            TaskSecurity = SecurityRetrieveAccessFlag("QSYSTEM", "ZalnoNia", FlagCallName, False)
        End If

        With LN
            .Enabled = True
            .Writable = False
            .SecurityFlag = "R"
        End With

        ' PDF or URLs can not be W


        Exit Sub

    End Sub
#End Region

#Region " "
    ''' <summary>
    ''' Builds the tree in three levels from the shared _LinkNodes array, prunes empty roots and
    ''' clicks the first root. A node's level comes from its categories: Category_2 and Category_3
    ''' blank is the top level, only Category_3 blank is the second level, and anything else is the
    ''' third.
    ''' </summary>
    Private Sub SetupTree(ByVal linkNodes As LinkNode(), ByVal showIcons As Boolean)
        Dim grpLN As LinkNode = Nothing
        treeAP.Nodes.Clear()

        If _LinkNodes IsNot Nothing Then
            ' create arraylists from linenodes
            Dim alMain As New ArrayList
            Dim alSub As New ArrayList
            Dim alSubSub As New ArrayList

            With treeAP
                For Each LN As LinkNode In _LinkNodes
                    ' Only Enabled nodes are collected, so nodes disabled by security never reach
                    ' the tree.
                    If Trim(LN.Category_2).Length = 0 AndAlso Trim(LN.Category_3).Length = 0 Then
                        If LN.Enabled Then
                            alMain.Add(LN)
                        End If
                    ElseIf Trim(LN.Category_3).Length = 0 Then
                        If LN.Enabled Then
                            alSub.Add(LN)
                        End If
                    Else
                        If LN.Enabled Then
                            alSubSub.Add(LN)
                        End If
                    End If
                Next

                ' Top-level groups become root nodes; top-level entries of any other record type
                ' are not added directly.
                For Each LN As LinkNode In alMain
                    If LN.RecordType = "G" Then ' if Group, add node
                        .Nodes.Add(LN)
                    End If
                Next

                For Each LN As LinkNode In alMain
                    If LN.RecordType = "F" Then
                        ' Files also have to pass LinkNode.ShouldLinkNodeBeDisplayed before they
                        ' are placed.
                        If LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                            ' getGroupLinkNodeFromID searches the tree already built, which is why
                            ' each level adds its groups before its files and parents before
                            ' children; a file whose group is missing is dropped.
                            grpLN = getGroupLinkNodeFromID(treeAP, LN.Category_1)
                            If grpLN IsNot Nothing Then
                                grpLN.Nodes.Add(LN)
                            End If
                        End If
                    End If
                Next

                ' add sub- first, add groups
                For Each LN As LinkNode In alSub
                    ' Second-level groups hang under the group whose id is their Category_1.
                    If LN.RecordType = "G" Then ' if Group, add node
                        grpLN = getGroupLinkNodeFromID(treeAP, LN.Category_1)
                        If grpLN IsNot Nothing Then
                            grpLN.Nodes.Add(LN)
                        End If
                    End If
                Next

                ' then, add the documents that fit into these folders
                For Each LN As LinkNode In alSub
                    If LN.RecordType = "F" Then
                        If LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                            ' Second-level files go under the group whose id is their Category_2.
                            grpLN = getGroupLinkNodeFromID(treeAP, LN.Category_2)
                            ' if node goes in (2)
                            If Not grpLN Is Nothing Then
                                grpLN.Nodes.Add(LN)
                            End If
                        End If
                    End If
                Next

                ' add subsub- first, add groups
                For Each LN As LinkNode In alSubSub
                    If LN.RecordType = "G" Then ' if Group, add node
                        ' Third-level groups hang under the group whose id is their Category_2.
                        grpLN = getGroupLinkNodeFromID(treeAP, LN.Category_2)
                        ' if node goes in (2)
                        If Not grpLN Is Nothing Then
                            grpLN.Nodes.Add(LN)
                        End If
                    End If
                Next

                ' then, add the documents that fit into these folders
                For Each LN As LinkNode In alSubSub
                    If LN.RecordType = "F" Then
                        If LinkNode.ShouldLinkNodeBeDisplayed(LN) Then
                            ' Third-level files go under the group whose id is their Category_3.
                            grpLN = getGroupLinkNodeFromID(treeAP, LN.Category_3)
                            If Not grpLN Is Nothing Then
                                grpLN.Nodes.Add(LN)
                            End If
                        End If
                    End If
                Next

            End With

            ' remove top level nodes that have no children
            Dim treeitemdeleted As Boolean = False
            With treeAP
            ' Removes root nodes without children, except names containing Video, Usersec or
            ' Announcements, which are leaf entries that open panels; the For Each is left after
            ' each removal and restarted because the collection changed.
            Do
                treeitemdeleted = False
                    Try
                        For Each tr As System.Windows.Forms.TreeNode In .Nodes
                            If tr.Nodes.Count = 0 AndAlso _
                                Not .Nodes(tr.Index).Name.Contains("Video") And _
                                 Not .Nodes(tr.Index).Name.Contains("Usersec") And _
                                     Not .Nodes(tr.Index).Name.Contains("Announcements") Then
                                .Nodes(tr.Index).Remove()

                                treeitemdeleted = True
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                Loop While treeitemdeleted = True
            End With

            Try
                treeAP.ExpandAll()
            Catch
            End Try
            Try
                With treeAP
                    Try
                        .ExpandAll()
                        .Nodes(0).EnsureVisible()
                        ' find the starting node and start from there
                        .Nodes(0).EnsureVisible()
                        ' Selects the first root and simulates a click, so the form opens with
                        ' that entry's panel; an empty tree throws and is ignored.
                        .SelectedNode = .Nodes(0)
                        treeAP_NodeMouseClick(treeAP, New System.Windows.Forms.TreeNodeMouseClickEventArgs(treeAP.SelectedNode, System.Windows.Forms.MouseButtons.Left, 2, 0, 0))


                    Catch ex As Exception

                    End Try
                End With
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Finds the first group node, in tree order, whose id equals the given id. A group's id is its
    ''' deepest non-blank category, e.g. Category_1 'A', Category_2 'B', Category_3 blank gives 'B'.
    ''' Returns Nothing when none matches.
    ''' </summary>
    Private Function getGroupLinkNodeFromID(ByVal TV As TreeView, ByVal id As String) As LinkNode
        Dim LN As LinkNode
        Dim RSLN As LinkNode = Nothing
        Dim s As String = Nothing

        For Each TN As TreeNode In GetAllNodes(TV)
            ' Exact type test, so only LinkNode itself is considered and not a derived class.
            If TN.GetType Is GetType(LinkNode) Then
                LN = TN
                If LN.RecordType = "G" Then
                    If Trim(LN.Category_3).Length = 0 Then
                        If Trim(LN.Category_2).Length = 0 Then
                            s = LN.Category_1
                        Else
                            s = LN.Category_2
                        End If
                    Else
                        s = LN.Category_3
                    End If

                    If s = id Then
                        RSLN = LN
                        Exit For
                    End If
                End If
            End If
        Next

        Return RSLN
    End Function

    ''' <summary>
    ''' Lists every node of the tree in pre-order: each root followed by all of its descendants.
    ''' </summary>
    Private Function GetAllNodes(ByVal TV As TreeView) As ArrayList
        Dim AL As New ArrayList
        For Each TN As TreeNode In TV.Nodes
            AL.Add(TN)
            ' Reset on each root clears the shared collection; AddRange copies its contents before
            ' the next root resets it.
            AL.AddRange(getAllSubNodes(TN, True))
        Next
        Return AL
    End Function

    ''' <summary>
    ''' Adds all descendants of n depth-first into a Static collection; recursive calls append to
    ''' the same collection, and only a call with reset set starts it afresh.
    ''' </summary>
    Private Function getAllSubNodes(ByVal n As TreeNode, Optional ByVal reset As Boolean = False) As ICollection
        Static TNC As New Collection
        If reset Then TNC = New Collection
        For Each TN As TreeNode In n.Nodes
            TNC.Add(TN)
            getAllSubNodes(TN)
        Next
        Return TNC
    End Function
#End Region

#Region "Status Strip setup and global setStatusMessage"
    Private Sub setUpStatusStrips()
        _SSManager = New TELTANORNetBase.TELTANORStatusStripManager(Me)
        ' change to hide dataentrymode
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, _
            TELTANOREnumerations.TELTANORStatusStripMode.Active, TELTANOREnumerations.DATA_FORM_MODE.MODE_MAINTENANCE)
        ' Kept so other code can reach the progress bar without going through _SSManager.
        tspStatus = _SSManager.ProgressbarPanel

        'get rid of items not used
        _SSManager.DataAccessModePanel.Visible = False

    End Sub

    ''' <summary>
    ''' This overload requests and retrieves the ZalnoNia security, then attaches imgList and
    ''' expands the tree; it does not rebuild any nodes.
    ''' </summary>
    Private Sub SetupTree(ByVal showIcons As Boolean)
        SecurityRequestForModule("QSYSTEM", "ZalnoNia")
        SecurityRetrieveForModule("QSYSTEM", "ZalnoNia")

        With treeAP
            .ImageList = imgList
            .ExpandAll()
        End With

    End Sub

    Private Sub SetUpOtherIcons()


        ' Appended after the images already in imgList, so their indexes follow the existing ones.
        imgList.Images.Add(TELTANORGlobal.GetTELTANORIcon("icoAP24").ToBitmap)
        imgList.Images.Add(TELTANORGlobal.GetTELTANORIcon("icoADDRBOOK24").ToBitmap)


    End Sub

    Private Sub SetupMenuIcons()
        tsmClearSettings.Image = GetTELTANORIcon("icoTRASH24").ToBitmap
        tsmShowStatus.Image = GetTELTANORIcon("icoQSSSTUDENTINFO24").ToBitmap
        tsmExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmClearSelection.Image = GetTELTANORIcon("icoERASE24").ToBitmap
        tsmPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        tsmMoveDown.Image = GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap
        tsmMoveUp.Image = GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        tsmCreateKeyFile.Image = GetTELTANORIcon("icoCLIPBOARD24").ToBitmap

        ' SetupIcons, which Load calls next, replaces this image with the erase icon.
        tsbClearSelection.Image = GetTELTANORIcon("icoOPEN24").ToBitmap
    End Sub

    Private Sub SetupIcons()
        tsbClearSelection.Image = GetTELTANORIcon("icoERASE24").ToBitmap
        tsbClearSelection.ToolTipText = "Clear Selection [Ctrl+F1]"
        tsbPrintScreen.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbGridOutput.ToolTipText = "Grid Output [Shift + F11]"
        tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap
        tsbOpenDocument.Image = GetTELTANORIcon("icoOPEN24").ToBitmap
    End Sub

    ''' <summary>
    ''' Dispatches by substring of the sender's name, checking in a fixed order and stopping at the
    ''' first match. Each action applies to whichever panels exist and are visible at the moment.
    ''' </summary>
    Private Sub HandleMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender Is Nothing Then
            Exit Sub
        End If
        Dim tsmi As ToolStripItem = TryCast(sender, ToolStripItem)
        If tsmi IsNot Nothing Then
            Dim WantedMenuItemName As String = tsmi.Name
            If WantedMenuItemName.Contains("CreateKeyFile") Then
                CreateKeyFileFromSelectedPDF()
                Exit Sub
            End If

            ' The check mark is flipped by code; visible help or key grids are rebuilt so the new
            ' filter applies at once.
            If WantedMenuItemName.Contains("tsmIncludeTechnicalDocs") Then
                tsmIncludeTechnicalDocs.Checked = Not tsmIncludeTechnicalDocs.Checked
                If CtrlhelpSearch IsNot Nothing AndAlso CtrlhelpSearch.Visible Then
                    CtrlhelpSearch.SetupHelpDocsGrid()
                End If

                If CtrlKeySearch IsNot Nothing AndAlso CtrlKeySearch.Visible Then
                    CtrlKeySearch.SetupHelpDocsGrid()
                End If
                Exit Sub
            End If

            If WantedMenuItemName.Contains("ShowDocumentsFolder") Then
                ShowDocumentsFolder()
                Exit Sub
            End If
            ' Clears stored documents, closes (which hides the form and saves settings through
            ' FormClosing) and then ends the process.
            If WantedMenuItemName.Contains("ClearAllDocuments") Then
                EntryPoint.ClearAllDocuments()
                Me.Close()
                End
            End If

            ' Opens the current row of each visible panel; a missing current row throws and skips
            ' the rest of that Try, so the key panel has its own Try, which also covers it never
            ' having been created.
            If WantedMenuItemName.Contains("OpenDocument") Then
                Try
                    If CtrlhelpSearch IsNot Nothing AndAlso CtrlhelpSearch.Visible Then
                        CtrlhelpSearch.ProcessGridClick(CtrlhelpSearch.grdSearchResults.CurrentRow.Index)
                    End If
                    If CtrlVideoSearch IsNot Nothing AndAlso CtrlVideoSearch.Visible Then
                        CtrlVideoSearch.ProcessGridClick(CtrlVideoSearch.grdVideoSearchResults.CurrentRow.Index)
                    End If

                    If CtrlUsersecSearch IsNot Nothing AndAlso CtrlUsersecSearch.Visible Then
                        CtrlUsersecSearch.ProcessGridClick(CtrlUsersecSearch.dgvUserSec.CurrentRow.Index)
                    End If

                Catch ex As Exception
                End Try
                Try
                    If CtrlKeySearch.Visible Then
                        CtrlKeySearch.ProcessGridClick(CtrlKeySearch.grdKeySearchResults.CurrentRow.Index)
                    End If
                Catch ex As Exception
                End Try

                Exit Sub
            End If

            If WantedMenuItemName.Contains("tsmViewVideoInfo") Then
                Try
                    If CtrlVideoSearch.Visible Then
                        CtrlVideoSearch.ViewVideoInfo()
                    End If
                Catch ex As Exception
                End Try

                Exit Sub
            End If

            ' The video grid is exported only when at least one of its five data columns is
            ' visible.
            If WantedMenuItemName.Contains("GridOutput") Then
                If CtrlhelpSearch IsNot Nothing AndAlso CtrlhelpSearch.Visible Then
                    CtrlhelpSearch.grdSearchResults.OutputGrid()
                End If
                If CtrlKeySearch IsNot Nothing AndAlso CtrlKeySearch.Visible Then
                    CtrlKeySearch.grdKeySearchResults.OutputGrid()
                End If
                If CtrlVideoSearch IsNot Nothing Then
                    If CtrlVideoSearch.Visible Then
                        If CtrlVideoSearch.grdVideoSearchResults.Columns("colVideoType").Visible = True Or _
                            CtrlVideoSearch.grdVideoSearchResults.Columns("colVideoProgramDesc").Visible = True Or _
                            CtrlVideoSearch.grdVideoSearchResults.Columns("colVideoProgramID").Visible = True Or _
                            CtrlVideoSearch.grdVideoSearchResults.Columns("colVideoSecurity").Visible = True Or _
                            CtrlVideoSearch.grdVideoSearchResults.Columns("colVideoDesc").Visible = True Then
                            CtrlVideoSearch.grdVideoSearchResults.OutputGrid()
                        Else
                            MsgBox("Unable to output grid with no columns visible", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Output empty Grid?")
                        End If
                    End If
                End If
                If CtrlUsersecSearch IsNot Nothing AndAlso CtrlUsersecSearch.Visible Then
                    CtrlUsersecSearch.dgvUserSec.OutputGrid()
                End If

                Exit Sub
            End If

            If WantedMenuItemName.Contains("PrintScreen") Then
                PrintForm(Me)
                Exit Sub
            End If
            ' Clearing the help search also unchecks Include Technical Docs.
            If WantedMenuItemName.Contains("ClearSelection") Then
                If CtrlhelpSearch IsNot Nothing AndAlso CtrlhelpSearch.Visible Then
                    CtrlhelpSearch.ClearSearch()
                    tsmIncludeTechnicalDocs.Checked = False
                End If
                If CtrlKeySearch IsNot Nothing AndAlso CtrlKeySearch.Visible Then
                    CtrlKeySearch.ClearSearch()
                End If


                If CtrlVideoSearch IsNot Nothing AndAlso CtrlVideoSearch.Visible Then
                    CtrlVideoSearch.ClearSearch()
                End If
                If CtrlUsersecSearch IsNot Nothing AndAlso CtrlUsersecSearch.Visible Then
                    CtrlUsersecSearch.ClearSearch()
                End If
                Exit Sub
            End If

            ' Close is cancelled by FormClosing, so Exit hides the window and saves settings
            ' rather than ending the process.
            If WantedMenuItemName.Contains("Exit") Then
                Me.Close()
                Exit Sub
            End If

            If WantedMenuItemName.Contains("ShowStatus") Then
                ShowStatus("ZalnoNia Client-Server Status")
                Exit Sub
            End If

            If WantedMenuItemName.Contains("SingleClick") Then
                SetTreeCursor()
                Exit Sub
            End If


        End If
    End Sub

    Private Sub ShowDocumentsFolder()
        Try
            ' Replace converts backslashes to the platform separator; a failure to start Explorer
            ' is ignored.
            Process.Start("explorer.exe", (TELTANORPathDataRoot & "\docs\").Replace("\"c, IO.Path.DirectorySeparatorChar))

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Writes a '.keys' file for the document selected in the help search grid by scanning its
    ''' downloaded file for 'newlink' entries and keeping the parenthesised keys that carry one of
    ''' six dotted tags.
    ''' </summary>
    Private Sub CreateKeyFileFromSelectedPDF()
        Dim fileProper As String = ""
        Dim keyfileProper As String = ""
        Dim ID As String = ""

        ' A RowIndex of -1 means no row is selected, and nothing is looked up.
        If _ctrlucSearch IsNot Nothing AndAlso _ctrlucSearch.grdSearchResults.RowIndex <> -1 Then
            For intI As Integer = 0 To _HELPDOCS.Count - 1
                If _ctrlucSearch.grdSearchResults.Rows(_ctrlucSearch.grdSearchResults.RowIndex).Cells(1).Value Is Nothing Then
                Else
                    If _HELPDOCS.MatchLineType(_HELPDOCS.Docs(intI).Line_Type, DocLineType.doc) Then
                        ' Matches the row's colHelpName to a doc-type entry's MY_ID, trimmed and
                        ' case-insensitive.
                        If _ctrlucSearch.grdSearchResults.Rows(_ctrlucSearch.grdSearchResults.RowIndex).Cells("colHelpName").Value.ToString.Trim.ToLower = _HELPDOCS.Docs(intI).MY_ID.Trim.ToLower Then
                            ' The local copy is expected at docs\ID plus the lower-cased extension
                            ' of FileLocation, and the keys file goes next to it.
                            fileProper = TELTANORPathDataRoot & "\docs\" & _HELPDOCS.Docs(intI).MY_ID & IO.Path.GetExtension(_HELPDOCS.Docs(intI).FileLocation).ToLower
                            keyfileProper = TELTANORPathDataRoot & "\docs\" & _HELPDOCS.Docs(intI).MY_ID & ".keys"
                            ID = _HELPDOCS.Docs(intI).MY_ID
                            Exit For
                        End If
                    End If

                End If
            Next
        End If
        ' If nothing matched, fileProper stays '' and this check fails as well, so the message
        ' shows an empty path.
        If Not IO.File.Exists(fileProper) Then
            MsgBox(fileProper & " not found.  Download pdf before clicking Create Key File.", vbExclamation, "Create Key File from PDF")

            Exit Sub
        End If

        Dim SBOut As New Text.StringBuilder
        ' Reads the file as text lines and handles every case-insensitive 'newlink' in each line.
        For Each line In IO.File.ReadAllLines(fileProper)

            Dim matchpos As Integer = line.ToLower.IndexOf("newlink")
            Do Until matchpos = -1
                Try
                    ' Looks for '(M' from 12 characters before the match. Example: in '(Mq.rp.z)
                    ' /NewLink' the match is at 11, the search starts at 0, ')' is at 8 and the
                    ' text kept is 'Mq.rp.z'.
                    Dim beginpos As Integer = matchpos - 12
                    If beginpos < 0 Then beginpos = 0
                    beginpos = line.IndexOf("(M", beginpos)

                    Dim endpos As Integer = line.IndexOf(")", beginpos + 1)

                    If Not (beginpos < 0 Or endpos < 0) Then
                        Dim TextOut As String = line.Substring(beginpos + 1, endpos - beginpos - 1)
                        ' Only keys containing one of the six dotted tags are written.
                        If TextOut.Contains(".rp.") Or TextOut.Contains(".mt.") Or TextOut.Contains(".us.") Or TextOut.Contains(".po.") Or TextOut.Contains(".mf.") Or TextOut.Contains(".rx.") Then
                            ' The document ID is padded to 30 characters, then the key text
                            ' follows.
                            SBOut.Append(ID.PadRight(30) & TextOut & vbNewLine)
                        End If
                    End If
                Catch ex As Exception
                End Try

                matchpos = line.ToLower.IndexOf("newlink", matchpos + 1)
            Loop

        Next
        Try
            ' Overwrites any previous keys file for the document.
            Using writer As New IO.StreamWriter(keyfileProper, False)
                writer.Write(SBOut.ToString)
            End Using
            SBOut = Nothing
            MsgBox("Done writing Keys for: " & keyfileProper)
        Catch ex As Exception
            MsgBox("Error writing Keys for: " & keyfileProper & vbNewLine & ex.Message)
        End Try


    End Sub


    Private Sub SetTreeCursor()
        treeAP.Cursor = Cursors.Hand
        treeAP.HotTracking = True
    End Sub
#End Region

#Region "Interface ITerminator Implementation"

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Only StartProgress is listened to at first; the handlers below swap their own subscriptions
    ''' as progress starts, advances and ends.
    ''' </summary>
    Private Sub RegisterEventDelegates()
        AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
    End Sub

    ''' <summary>
    ''' Removing CloseProgress before adding it again keeps exactly one subscription, however many
    ''' progress events arrive, so CloseProgress is only heard once at least one Progress event has
    ''' come in.
    ''' </summary>
    Private Sub UpdateProgressinStatusBar(sender As Object, progress As Integer, MSG As String)
        RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        _SSManager.setProgress(progress)
    End Sub

    ''' <summary>
    ''' Drops the start subscription so a repeated start is ignored, listens for progress and shows
    ''' the bar.
    ''' </summary>
    Private Sub StartProgressInStatusBar(sender As Object)
        RemoveHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
        AddHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
        _SSManager.ProgressbarPanel.Visible = True
    End Sub

    ''' <summary>
    ''' Undoes the progress subscriptions, listens for the next start and hides the bar.
    ''' </summary>
    Private Sub CloseProgressInStatusBar(sender As Object)
        RemoveHandler EntryPoint._SSCB.Progress, AddressOf UpdateProgressinStatusBar
        RemoveHandler EntryPoint._SSCB.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler EntryPoint._SSCB.StartProgress, AddressOf StartProgressInStatusBar
        _SSManager.ProgressbarPanel.Visible = False
    End Sub



#End Region

#Region "Settings Configuration"
    ''' <summary>
    ''' Queues each window and option value with AddSettingsUpdate and sends them all with
    ''' UpdateSettings, which runs even when queuing threw.
    ''' </summary>
    Private Sub SaveSettings()

        Try
            ' form display settings
            TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-HEIGHT".ToLower, Me.Height.ToString, "frmMain Form - Height", False)
            TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-WIDTH".ToLower, Me.Width.ToString, "frmMain Form - Width", False)
            If Val(Me.Location.X.ToString) < 1 Then
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-TOP".ToLower, "1", "frmMain Form - Top", False)
            Else
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-TOP".ToLower, Me.Location.X.ToString, "frmMain Form - Top", False)
            End If
            TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-LEFT".ToLower, "-1", "frmMain Form - Left", False)
            ' Clear Settings on Exit puts the three window settings back to their first-start values.
            If ClearSettingsOnExit Then
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-HEIGHT".ToLower, "802", "frmMain Form - Height", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-WIDTH".ToLower, "886", "frmMain Form - Width", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-TOP".ToLower, "0", "frmMain Form - Top", False)
            End If

            ' Stored as Boolean.ToString, i.e. 'True' or 'False', which the reads compare against
            ' 'True'.
            TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "frmMain-INCTECH1".ToLower, tsmIncludeTechnicalDocs.Checked.ToString, "frmMain INCTECH1", False)

            ' The key search check boxes are saved only once that panel has been created.
            If _ctrlucKeySearch IsNot Nothing Then

                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyModulesTask".ToLower, _ctrlucKeySearch.qcbKeyModulesTask.Checked.ToString, "qcbKeyModulesTask", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyProgramOption".ToLower, _ctrlucKeySearch.qcbKeyProgramOption.Checked.ToString, "qcbKeyProgramOption", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyReport".ToLower, _ctrlucKeySearch.qcbKeyReport.Checked.ToString, "qcbKeyReport", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyUsersec".ToLower, _ctrlucKeySearch.qcbKeyUsersec.Checked.ToString, "qcbKeyUsersec", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyMasterfile".ToLower, _ctrlucKeySearch.qcbKeyMasterfile.Checked.ToString, "qcbKeyMasterfile", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyReportExample".ToLower, _ctrlucKeySearch.qcbKeyReportExample.Checked.ToString, "qcbKeyReportExample", False)
                TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "qcbKeyUnknown".ToLower, _ctrlucKeySearch.qcbKeyUnknown.Checked.ToString, "qcbKeyUnknown", False)

            End If

        Catch ex As Exception

        End Try

        ' do actual update in TELTANORServer
        QSSXDSProxy.UpdateSettings()
    End Sub

    ''' <summary>
    ''' Reads saved window values and options; any failure leaves the form where it is.
    ''' </summary>
    Public Sub ApplySettings()
        Try
            ' set form settings that may have been set in a prior session
            ' form display settings

            tsmIncludeTechnicalDocs.Checked = IIf(QSSXDSProxy.SettingValue("GENERAL", "frmMain-INCTECH1".ToLower, "False") = "True", True, False)

            ' Saved values, or 802 and 886 when absent, go through the same 650 by 910 minimum as
            ' Resize.
            Me.Height = (QSSXDSProxy.SettingValue("GENERAL", "frmMain-HEIGHT".ToLower, 802))
            Me.Width = (QSSXDSProxy.SettingValue("GENERAL", "frmMain-WIDTH".ToLower, 886))
            If Me.Height < 650 Then
                If Screen.PrimaryScreen.Bounds.Height > 650 Then
                    Me.Height = 650
                Else
                    Me.Height = Screen.PrimaryScreen.Bounds.Height - 10
                End If
            End If
            If Me.Width < 910 Then
                If Screen.PrimaryScreen.Bounds.Width > 910 Then
                    Me.Width = 910
                Else
                    Me.Width = Screen.PrimaryScreen.Bounds.Width - 10
                End If
            End If

            Dim tmpPoint As New Point

            tmpPoint.X = QSSXDSProxy.SettingValue("GENERAL", "frmMain-TOP".ToLower, 0)
            If Me.Height - tmpPoint.X < 0 Or tmpPoint.X < 1 Or tmpPoint.X > Screen.PrimaryScreen.Bounds.Height Then
                tmpPoint.X = 0
            End If
            tmpPoint.Y = QSSXDSProxy.SettingValue("GENERAL", "frmMain-LEFT".ToLower, 0)
            If Me.Width - tmpPoint.Y < 0 Or tmpPoint.Y < 0 Or tmpPoint.Y > Screen.PrimaryScreen.Bounds.Width Then
                tmpPoint.Y = 0
            End If
            Location = tmpPoint

            ' Final clamp: a top or left below 1 or past the primary screen is set to 1.
            If Me.Top < 1 Or Me.Top > Screen.PrimaryScreen.Bounds.Height Then
                Me.Top = 1
            End If
            If Me.Left < 1 Or Me.Left > Screen.PrimaryScreen.Bounds.Width Then
                Me.Left = 1
            End If
        Catch ex As Exception
        End Try

    End Sub
#Region "Module Security Routines"
    ''' <summary>
    ''' EnforceGlobalSecurity checks only the first five characters of this string.
    ''' </summary>
    Private Function GetUserSecurity() As String
        Return TELTANORSystem.TELTANORNetBase.TELTANORClass.ProcessRequestForUSERSEC("HELP", 1, 70)
    End Function


#End Region 'Module Security Routines

    ''' <summary>
    ''' Searches from tn, or from the first root when none is given, through that node and its
    ''' following siblings for a LinkNode whose trimmed MasterFileID equals mfid. A match among a
    ''' node's direct children returns that child; a match deeper down returns the direct child
    ''' whose subtree holds it, not the matching node itself.
    ''' </summary>
    Private Function RecurseNodes(ByVal mfid As String, Optional ByVal tn As TreeNode = Nothing) As TreeNode
        Dim LN As LinkNode
        Static iCount As Integer

        iCount += 1
        If treeAP.Nodes.Count = 0 Then
            iCount -= 1
            Return Nothing
        End If
        Dim treeToSearch As TreeNode = tn
        If tn Is Nothing Then
            treeToSearch = treeAP.Nodes(0)
        End If

        LN = TryCast(treeToSearch, LinkNode)
        ' A start node that is not a LinkNode ends the search with Nothing.
        If LN Is Nothing Then Return Nothing

        If Trim(LN.MasterFileID) = Trim(mfid) Then
            iCount -= 1
            Return treeToSearch
        End If

        Dim n As TreeNode

        n = treeToSearch

        Do Until (n Is Nothing)

            LN = TryCast(n, LinkNode)
            If LN IsNot Nothing Then
                If Trim(LN.MasterFileID) = Trim(mfid) Then
                    iCount -= 1
                    Return n
                End If
            End If

            ' The loop variable is the parameter tn, written TN below; VB names are not
            ' case-sensitive.
            For Each tn In n.Nodes
                LN = TryCast(TN, LinkNode)
                If LN IsNot Nothing Then
                    If Trim(LN.MasterFileID) = Trim(mfid) Then
                        iCount -= 1
                        Return TN
                    ElseIf TN.Nodes.Count > 0 Then
                        LN = CType(RecurseNodes(mfid, TN), LinkNode)
                        If LN IsNot Nothing Then
                            iCount -= 1
                            Return TN
                        End If
                    End If
                End If
            Next

            ' After a node and its children are checked, the search moves to its next sibling
            ' until none is left.
            n = n.NextNode

        Loop

        Return Nothing

    End Function
#End Region

    ''' <summary>
    ''' Errors, such as _SSManager not existing yet, are swallowed; callers pass Nothing to clear
    ''' the message.
    ''' </summary>
    Protected Friend Sub DisplayStatus(ByVal message As String)

        Try
            _SSManager.setStatusMessage(message)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Ends the process at once with exit code 0, without FormClosing or the settings save.
    ''' </summary>
    Public Sub TerminateApplication(ByVal sender As Object, ByVal reason As String) Implements ITerminator.TerminateApplication
        Environment.Exit(0)
    End Sub

#Region "Menu Routines"
    Private Sub mnuReturnToReaderWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReturnToReaderWindow.Click
        Try

            ' If no PDF reader window exists, the call throws and the Catch ignores it.
            _PDFReaderAll.Visible = True
            _PDFReaderAll.Show()
            _PDFReaderAll.Focus()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Show New Video and Documents"
    ''' <summary>
    ''' Animates the slogan in the status strip, then checks the flags that request the
    ''' latest-content and announcement prompts.
    ''' </summary>
    Private Shared Sub _tmrSMAC_Tick(sender As System.Object, e As System.EventArgs) Handles _tmrSMAC.Tick
        ' The first tick comes after the 3000 ms set in Load; from here on ticks come every 300
        ' ms.
        _tmrSMAC.Interval = 300
        AddStatus(1, "frmmain _tmrSMAC_Tick")
        ' Static locals keep their counts between ticks and are shared by the process.
        Static vb As Integer = 0
        Static ve As Integer = 0
        Dim Slogan As String = "                                Powered by the SMAC Committee..."
        ' First phase: the slogan is typed in one character per tick, e.g. vb = 5 shows its first
        ' five characters.
        vb += 1
        If vb > Slogan.Length Then
            ve += 1
            If ve > 10 Then
                vb = 0
                ve = 0
                EntryPoint._mainForm._SSManager.setUsersecString("")
                _tmrSMAC.Stop()
            Else
                ' Second phase: the full slogan scrolls off three characters per tick, e.g. ve = 4
                ' shows it from index 12; after ten such ticks the text is cleared and the timer
                ' stops.
                EntryPoint._mainForm._SSManager.setUsersecString(Slogan.Substring(ve * 3))
            End If
        Else
            EntryPoint._mainForm._SSManager.setUsersecString(Slogan.Substring(0, vb))
            ve = 0
        End If
        ' The flags are only checked while the timer runs.
        If __ShowNewVideos Then
            EntryPoint._mainForm.ShowNewVideoandDocuments()
        End If
        If __ShowSURVEY Then
            EntryPoint._mainForm.ShowSurvey()

        End If
    End Sub
    Private Sub ShowSurvey()
        ' Stops the timer, ending the slogan animation, and clears the flag so the prompt runs
        ' once.
        _tmrSMAC.Stop()
        __ShowSURVEY = False
        EntryPoint.WriteLog("tmrSMAC ShowSurvey - Showsurvey start")
        EntryPoint._mainForm.Visible = True
        ' Setting and clearing TopMost raises the window above others without keeping it on top.
        EntryPoint._mainForm.TopMost = True
        EntryPoint._mainForm.TopMost = False
        ' A survey found at start can come before any request has opened the Announcements panel.
        If CtrlAnnounceSearch Is Nothing Then ShowMain("surv")
        ' Only the row at the grid's current Row is considered; nothing happens when the panel is
        ' hidden or the grid is empty.
        If CtrlAnnounceSearch.Visible And CtrlAnnounceSearch.grdAnnounce.Rows.Count > 0 Then
            EntryPoint.WriteLog("tmrSMAC ShowSurvey - Showsurvey vis and row count")
            If CtrlAnnounceSearch.grdAnnounce.Rows(CtrlAnnounceSearch.grdAnnounce.Row.Index).Cells("colViewed").Value <> "Yes" Then
                EntryPoint.WriteLog("tmrSMAC ShowSurvey - Showsurvey line = yes")
                ' Yes opens the announcement; No asks 'View later?', where a second No marks the
                ' row viewed and records it with WriteSurvey, and a Yes leaves it to be offered
                ' again.
                If MsgBox("View latest Announcement?", MsgBoxStyle.YesNo, "Show Announcement") = MsgBoxResult.Yes Then
                    EntryPoint.WriteLog("tmrSMAC ShowSurvey - Showsurvey yes view")
                    CtrlAnnounceSearch.Open_Survey()
                ElseIf MsgBox("View later?", MsgBoxStyle.YesNo, "Show Announcement") = MsgBoxResult.No Then
                    EntryPoint.WriteLog("tmrSMAC ShowSurvey - Showsurvey NO for Later - writesurvey done")

                    CtrlAnnounceSearch.grdAnnounce.Rows(CtrlAnnounceSearch.grdAnnounce.Row.Index).Cells("colViewed").Value = "Yes"
                    EntryPoint.WriteSurvey(CtrlAnnounceSearch.grdAnnounce.Rows(CtrlAnnounceSearch.grdAnnounce.Row.Index).Cells("colAnnounceHelpName").Value.ToString)

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a message with the five most recently updated documents and videos, newest first.
    ''' </summary>
    Private Sub ShowNewVideoandDocuments()
        AddStatus(1, "ShowNewVideoandDocuments - Show new content")
        EntryPoint._mainForm.TopMost = True
        __ShowNewVideos = False
        ' Six slots are allocated and blanked; indexes 0 to 4 are the ones filled and shown.
        Dim Updates(5) As String
        Dim UpdatesDate(5) As String
        Dim UpdatesType(5) As String
        For i = 0 To 5
            Updates(i) = ""
            UpdatesDate(i) = ""
            UpdatesType(i) = ""
        Next


        For intI As Integer = 0 To _HELPDOCS.Count - 1
            ' Only 'doc' and 'vido' lines with an eight-digit numeric UpdateDate take part.
            If _HELPDOCS.Docs(intI).UpdateDate.Trim.Length = 8 Then
                If IsNumeric(_HELPDOCS.Docs(intI).UpdateDate.Trim) And (_HELPDOCS.Docs(intI).Line_Type = "vido" Or _HELPDOCS.Docs(intI).Line_Type = "doc") Then
                    For k = 0 To 4
                        ' Sorted insertion: an empty slot takes the entry; otherwise it goes
                        ' before the first slot holding an older date, shifting later slots down
                        ' and dropping the fifth. Equal dates go after existing ones. With eight
                        ' digits, string order matches numeric order.
                        If UpdatesDate(k).Trim.Length = 0 Or Not IsNumeric(UpdatesDate(k).Trim) Then
                            Updates(k) = _HELPDOCS.Docs(intI).ShortDesc
                            UpdatesDate(k) = _HELPDOCS.Docs(intI).UpdateDate.Trim
                            UpdatesType(k) = _HELPDOCS.Docs(intI).Line_Type
                            Exit For
                        ElseIf UpdatesDate(k).Trim < _HELPDOCS.Docs(intI).UpdateDate.Trim Then
                            For l = 4 To k + 1 Step -1
                                Updates(l) = Updates(l - 1)
                                UpdatesDate(l) = UpdatesDate(l - 1)
                                UpdatesType(l) = UpdatesType(l - 1)
                            Next
                            Updates(k) = _HELPDOCS.Docs(intI).ShortDesc
                            UpdatesDate(k) = _HELPDOCS.Docs(intI).UpdateDate.Trim
                            UpdatesType(k) = _HELPDOCS.Docs(intI).Line_Type
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        Dim OutString As String = ""

        For k = 0 To 4
            If Updates(k).Trim.Length > 0 Then
                Dim prt As String = ""
                Select Case UpdatesType(k)

                    Case "vido"
                        prt = "Video"
                    Case Else
                        prt = "Doc"

                End Select

                ' The eight digits are shown as (characters 5-6/7-8/1-4), e.g. '12345678' prints
                ' '(56/78/1234)'.
                OutString &= "(" & UpdatesDate(k).Substring(4, 2) & "/" & UpdatesDate(k).Substring(6, 2) & "/" & UpdatesDate(k).Substring(0, 4) & ")  " & prt & " - " & Updates(k).Trim & vbNewLine & vbNewLine
            End If
        Next

        ' With no qualifying entries the message is empty.
        MsgBox(OutString, vbInformation Or vbOKOnly, "Latest Content Changes")
        EntryPoint._mainForm.TopMost = False

    End Sub
    Private Sub tsmLoadAll_Click(sender As System.Object, e As System.EventArgs) Handles tsmLoadAll.Click
        ' Disabled first so it cannot start twice; it stays disabled until a later node activation
        ' re-enables it.
        tsmLoadAll.Enabled = False
        If _ctrlucSearch IsNot Nothing AndAlso _ctrlucSearch.Visible Then
            _ctrlucSearch.LoadAllDocuments()
        End If
    End Sub
    Private Sub tsmFAHELPOpenUsersec_Click(sender As System.Object, e As System.EventArgs) Handles tsmFAHELPOpenUsersec.Click
        Try
            ' As the usersec panel's own menu item: the manual opens at the current usersec's
            ' topic, or at its start when the usersec has none.
            Dim UsersecID As String = CStr(_ctrlucUsersec.dgvUserSec.GetCellValue(0, _ctrlucUsersec.dgvUserSec.CurrentRow.Index)).ToLower
            Dim SubTopic As String = ""
            TELTANORClass.HelpFindKey("mtus", UsersecID, "us", SubTopic)
            If SubTopic.Trim.Length > 0 Then HelpAddRequest("open", "mtus", UsersecID, "us") Else HelpAddRequest("open", "mtus", "", "")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tsmFAHELPOpenMTUS_Click(sender As System.Object, e As System.EventArgs) Handles tsmFAHELPOpenMTUS.Click
        Try
            HelpAddRequest("open", "mtus", "", "")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tsmFAHELPOpenHelp_Click(sender As System.Object, e As System.EventArgs) Handles tsmFAHELPOpenHelp.Click
        Try
            HelpAddRequest("showmain", "", "", "")
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Launch Routines"


#End Region


    ''' <summary>
    ''' The label's own text holds the state: 'Hide Menu Tree' means the tree is showing.
    ''' </summary>
    Private Sub tslShow_Hide_Menu_Click(sender As System.Object, e As System.EventArgs) Handles tslShow_Hide_Menu.Click

        If tslShow_Hide_Menu.Text = "Hide Menu Tree" Then
            SplitContainer1.Panel1Collapsed = True
            tslShow_Hide_Menu.Text = "Show Menu Tree"
            tslShow_Hide_Menu.ToolTipText = "Click to show menu tree"
        Else
            SplitContainer1.Panel1Collapsed = False
            tslShow_Hide_Menu.Text = "Hide Menu Tree"
            tslShow_Hide_Menu.ToolTipText = "Click to hide menu tree"
        End If


    End Sub

    Private Sub frmMain_Move(sender As System.Object, e As System.EventArgs) Handles MyBase.Move

    End Sub


    ''' <summary>
    ''' Updates the shared favorites dictionary for a document, then rebuilds the menu, the
    ''' favorites file and the grid marks.
    ''' </summary>
    Friend Sub ProcessDocFavorites(thedoc As clsDocument, fp As FavoriteProcessing)
        Select Case fp
            Case FavoriteProcessing.remove
                ' The grid is rebuilt first to drop the old marks; RebuildDocFavorites then marks
                ' the favorites that remain.
                _ctrlucSearch.SetupHelpDocsGrid() ' clear the favorites so that they can be marked again
                _FavoriteDocsList.Remove(thedoc.MY_ID)
            Case FavoriteProcessing.removeall
                If MsgBox("Clear all Favorite documents?", MsgBoxStyle.YesNo, "Clear Favorite Documents") = MsgBoxResult.Yes Then
                    mnuFavoriteDocs.DropDownItems.Clear()
                    _ctrlucSearch.SetupHelpDocsGrid() ' clear the favorites so that they can be marked again
                    _FavoriteDocsList.Clear()
                End If
            Case Else
                ' Adding an ID already present changes nothing apart from the rebuild.
                If Not _FavoriteDocsList.ContainsKey(thedoc.MY_ID) Then
                    _FavoriteDocsList.Add(thedoc.MY_ID, thedoc.ShortDesc)
                End If
        End Select
        RebuildDocFavorites()
    End Sub

    ''' <summary>
    ''' Recreates the favorites menu from the dictionary, rewrites favoritesOut.txt and re-marks
    ''' favorites in the search grid.
    ''' </summary>
    Friend Sub RebuildDocFavorites()
        Dim newmenuitem As New ToolStripMenuItem

        Try

            mnuFavoriteDocs.DropDownItems.Clear()

            ' The old file is deleted first, so an empty favorites list leaves no file at all.
            If IO.File.Exists(TELTANORPathDataRoot & "\Docs\favoritesOut.txt") Then
                Try
                    IO.File.Delete(TELTANORPathDataRoot & "\Docs\favoritesOut.txt")
                Catch ex As Exception

                End Try
            End If
            ' An empty list ends here, which also skips MarkFavorites.
            If _FavoriteDocsList.Count < 1 Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        Try

            Dim i As Integer = -1

            For Each Favorite As KeyValuePair(Of String, String) In _FavoriteDocsList
                Console.WriteLine("{0}, {1}", Favorite.Key, Favorite.Value)


                ' Items are named FAVDOC0, FAVDOC1 and so on, and Remove All takes the next
                ' number; two favorites give FAVDOC0, FAVDOC1 and FAVDOC2 for Remove All.
                i = i + 1
                newmenuitem = New ToolStripMenuItem
                newmenuitem.Name = "FAVDOC" & i.ToString.Trim
                newmenuitem.Text = Favorite.Value
                AddHandler newmenuitem.Click, AddressOf favdoc_Click
                mnuFavoriteDocs.DropDownItems.Add(newmenuitem)
            Next
            'Add Remove All Menu Item
            newmenuitem = New ToolStripMenuItem
            i = i + 1
            newmenuitem.Name = "FAVDOC" & i.ToString.Trim
            newmenuitem.Text = "Remove All"
            AddHandler newmenuitem.Click, AddressOf favdoc_Click
            mnuFavoriteDocs.DropDownItems.Add(newmenuitem)

            Dim favlines As String = ""
            For Each Favorite As KeyValuePair(Of String, String) In _FavoriteDocsList
                ' One 'ID^description' line per favorite.
                favlines &= Favorite.Key & "^" & Favorite.Value & vbNewLine
            Next
            If favlines.Length > 0 Or _FoundFavoritesIn Then IO.File.WriteAllText(TELTANORPathDataRoot & "\Docs\favoritesOut.txt", favlines)

        Catch ex As Exception
        End Try

        Try
            ' Errors, such as the search panel not existing yet, are ignored.
            _ctrlucSearch.MarkFavorites()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' ToString of a ToolStripMenuItem returns its Text, so Remove All is recognised by its caption
    ''' and any other caption, the favorite's description, goes to ShowFavoriteDoc; a favorite
    ''' titled 'Remove All' would act as the remove command.
    ''' </summary>
    Private Sub favdoc_Click(sender As Object, e As System.EventArgs)
        Dim str As String
        str = sender.ToString
        If str = "Remove All" Then
            If MsgBox("Clear all Favorite documents?", MsgBoxStyle.YesNo, "Clear Favorite Documents") = MsgBoxResult.Yes Then
                mnuFavoriteDocs.DropDownItems.Clear()
                _ctrlucSearch.SetupHelpDocsGrid() ' clear the favorites so that they can be marked again
                _FavoriteDocsList.Clear()
                RebuildDocFavorites()
                Exit Sub
            End If
        Else
            _ctrlucSearch.ShowFavoriteDoc(str)
        End If

    End Sub

    ''' <summary>
    ''' The two viewer items form an exclusive pair; each click flips both, and FormClosing saves
    ''' the classic one's state.
    ''' </summary>
    Private Sub tsmNewPDFViewer_Click(sender As System.Object, e As System.EventArgs) Handles tsmNewPDFViewer.Click
        If tsmNewPDFViewer.Checked Then
            tsmNewPDFViewer.Checked = False
            tsmOLDAdobeReader.Checked = True
        Else
            tsmNewPDFViewer.Checked = True
            tsmOLDAdobeReader.Checked = False

        End If
    End Sub

    Private Sub tsmOLDAdobeReader_Click(sender As System.Object, e As System.EventArgs) Handles tsmOLDAdobeReader.Click
        If tsmOLDAdobeReader.Checked Then
            tsmNewPDFViewer.Checked = True
            tsmOLDAdobeReader.Checked = False
        Else
            tsmNewPDFViewer.Checked = False
            tsmOLDAdobeReader.Checked = True

        End If
    End Sub

    Private Sub tsmViewVideoInfo_Click(sender As System.Object, e As System.EventArgs) Handles tsmViewVideoInfo.Click

    End Sub

    Private Sub mnuLatest_Click(sender As System.Object, e As System.EventArgs) Handles mnuLatest.Click
        ' Runs the same latest-content message the timer shows, through the main form instance.
        EntryPoint._mainForm.ShowNewVideoandDocuments()
    End Sub
End Class
