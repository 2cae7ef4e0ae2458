' Stand-in for the vendor framework's TELTANORNetBase: the client side of the TELTANOR server.
' The server itself is a plain file store in the data root's xds folder (XDSStore below),
' seeded from the xdsseed folder next to this assembly when a file is absent.
Namespace TELTANORNetBase

    Public Interface ITerminator
        Sub TerminateApplication(ByVal sender As Object, ByVal reason As String)
    End Interface

    Public Interface IServerStatus
        Sub NotifyClient(ByVal sender As Object, ByVal Msg As String)
        Sub NotifyCloseProgress(ByVal sender As Object)
        Sub NotifyStartProgress(ByVal sender As Object)
        Sub NotifyProgress(ByVal sender As Object, ByVal percentage As Integer, ByVal Msg As String)
    End Interface

    Public Interface IServerTimerCallBack
        Sub Tick()
    End Interface

    ''' <summary>Called by the framework when an answer of the server has arrived.</summary>
    Public Interface IXDSCallBack
        Sub SettingsReceived(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
        Sub MasterfilesReceived(ByVal sender As Object)
    End Interface

    ''' <summary>A master file record type: FromRecord makes one of its kind from a stored record.</summary>
    Public Interface IMasterfileRetriever
        Function FromRecord(ByVal record As String) As IMasterfileRetriever
    End Interface

    Public Class TELTANORSocketProxy
    End Class

    ''' <summary>The server's file store: one text file a table under the data root's xds folder.</summary>
    Friend Module XDSStore
        Friend ReadOnly Property Folder As String
            Get
                Return Path.Combine(TELTANORPathDataRoot, "xds")
            End Get
        End Property

        Friend Function FileOf(ByVal table As String) As String
            Return Path.Combine(Folder, table.ToLower & ".txt")
        End Function

        Friend Function ReadTable(ByVal table As String) As List(Of String)
            Dim fileName As String = FileOf(table)
            If Not File.Exists(fileName) Then
                Dim seed As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xdsseed", table.ToLower & ".txt")
                If Not File.Exists(seed) Then Return New List(Of String)
                Directory.CreateDirectory(Folder)
                File.Copy(seed, fileName)
            End If
            Dim lines As New List(Of String)
            For Each line As String In File.ReadAllLines(fileName)
                If line.Trim.Length > 0 AndAlso Not line.StartsWith("#") Then lines.Add(line)
            Next
            Return lines
        End Function

        Friend Sub WriteTable(ByVal table As String, ByVal lines As IEnumerable(Of String))
            Directory.CreateDirectory(Folder)
            File.WriteAllLines(FileOf(table), lines)
        End Sub

        Friend Sub AppendTable(ByVal table As String, ByVal line As String)
            Directory.CreateDirectory(Folder)
            File.AppendAllText(FileOf(table), line & Environment.NewLine)
        End Sub

        ''' <summary>Lines "name|value" of a table, by name ignoring case (the name may hold "|" itself); the first one wins.</summary>
        Friend Function ReadPairs(ByVal table As String) As Dictionary(Of String, String)
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In ReadTable(table)
                Dim bar As Integer = line.LastIndexOf("|"c)
                If bar > 0 AndAlso Not pairs.ContainsKey(line.Substring(0, bar).Trim) Then pairs.Add(line.Substring(0, bar).Trim, line.Substring(bar + 1))
            Next
            Return pairs
        End Function
    End Module

    Public Module TELTANORGlobal
        Friend _Terminator As ITerminator
        Friend _XDSCallBack As IXDSCallBack
        Friend _StatusCallBack As IServerStatus
        Friend ReadOnly _StatusLines As New List(Of String)
        Private _Icon As Icon

        Public Property ApplicationFriendlyName As String = ""
        Public ReadOnly CmdLineDictionary As New Dictionary(Of String, String)

        ''' <summary>The data root: TELTANOR_DATAROOT, or teltanor in the temp folder.</summary>
        Public ReadOnly Property TELTANORPathDataRoot As String
            Get
                Dim root As String = Environment.GetEnvironmentVariable("TELTANOR_DATAROOT")
                If String.IsNullOrEmpty(root) Then root = Path.Combine(Path.GetTempPath(), "teltanor")
                Return Path.GetFullPath(root).TrimEnd(Path.DirectorySeparatorChar)
            End Get
        End Property

        Public ReadOnly Property TELTANORPathDataQCCUser As String
            Get
                Return Path.Combine(TELTANORPathDataRoot, "qccuser")
            End Get
        End Property

        Public ReadOnly Property TELTANORPathEXE As String
            Get
                Return Path.Combine(TELTANORPathDataRoot, "exe")
            End Get
        End Property

        ''' <summary>The kind of data the server sends; this store sends text records.</summary>
        Public ReadOnly Property ServerDataType As Integer
            Get
                Return 0
            End Get
        End Property

        Public Sub RegisterTerminator(ByVal terminator As ITerminator)
            _Terminator = terminator
        End Sub

        Public Sub RegisterXDSCallBack(ByVal callBack As IXDSCallBack)
            _XDSCallBack = callBack
        End Sub

        Public Sub RegisterClientServerStatusCallBack(ByVal callBack As IServerStatus)
            _StatusCallBack = callBack
        End Sub

        Public Sub CloseProgress()
            If _StatusCallBack IsNot Nothing Then _StatusCallBack.NotifyCloseProgress(Nothing)
        End Sub

        ''' <summary>Reports a step of a longer operation through the registered status callback.</summary>
        Friend Sub ReportProgress(ByVal percentage As Integer, ByVal msg As String)
            If _StatusCallBack Is Nothing Then Exit Sub
            If percentage = 0 Then _StatusCallBack.NotifyStartProgress(Nothing)
            _StatusCallBack.NotifyProgress(Nothing, percentage, msg)
        End Sub

        ''' <summary>The framework's icons can't be had: every name gives the same blank icon.</summary>
        Public Function GetTELTANORIcon(ByVal name As String) As Icon
            If _Icon Is Nothing Then _Icon = Icon.FromHandle(New Bitmap(24, 24).GetHicon)
            Return _Icon
        End Function

        Public Function GetTELTANORStringRes(ByVal name As String) As String
            Return TELTANORClass.Session(name)
        End Function

        Public Sub AddStatus(ByVal level As Integer, ByVal message As String)
            _StatusLines.Add(Now.ToString("HH:mm:ss") & " " & message)
        End Sub
    End Module

    Public Class TELTANORStartup
        Public Shared Sub TELTANORStartUp(ByVal showSplash As Boolean, ByVal appLevel As Integer, ByVal processID As Integer)
            For Each folder As String In {"xds", "log", "docs", "updates", "video", "qccuser"}
                Directory.CreateDirectory(Path.Combine(TELTANORPathDataRoot, folder))
            Next
            TELTANORClass.LoadSession()
        End Sub

        ''' <summary>Opens the session with the server: the store's session table says who is signed in.</summary>
        Public Shared Sub SetupQCC()
            AddStatus(1, "QCC session " & TELTANORClass.UserName & " on " & TELTANORClass.Server & ":" & TELTANORClass.Port)
        End Sub

        ''' <summary>Loads the user's settings of a program and answers through the registered callback.</summary>
        Public Shared Sub GetSettings(ByVal userName As String, ByVal app As String, ByVal program As String, ByVal section As String, ByVal filter As Object, ByVal refresh As Boolean, ByVal wait As Boolean)
            QSSXDSProxy.LoadSettings("settings_" & userName.Trim & "_" & program)
            If _XDSCallBack IsNot Nothing Then _XDSCallBack.SettingsReceived(Nothing, New QSSXDSProxy.SettingsEntryNET() {})
        End Sub
    End Class

    Public NotInheritable Class TELTANORClass
        Private Shared _Session As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Shared _MainForm As Form

        Friend Shared Sub LoadSession()
            _Session = ReadPairs("session")
        End Sub

        Friend Shared Function Session(ByVal name As String) As String
            If _Session.ContainsKey(name) Then Return _Session(name)
            Return ""
        End Function

        Public Shared Sub RegisterMainForm(ByVal mainForm As Form)
            _MainForm = mainForm
        End Sub

        Public Shared ReadOnly Property UserName As String
            Get
                Return Session("UserName")
            End Get
        End Property
        Public Shared ReadOnly Property CID As String
            Get
                Return Session("CID")
            End Get
        End Property
        Public Shared ReadOnly Property UserDiNo As String
            Get
                Return Session("UserDiNo")
            End Get
        End Property
        Public Shared ReadOnly Property UserDiName As String
            Get
                Return Session("UserDiName")
            End Get
        End Property
        Public Shared ReadOnly Property UserSite As String
            Get
                Return Session("UserSite")
            End Get
        End Property
        Public Shared ReadOnly Property UserYear As String
            Get
                Return Session("UserYear")
            End Get
        End Property
        Public Shared ReadOnly Property ServerUserName As String
            Get
                Return Session("ServerUserName")
            End Get
        End Property
        Public Shared ReadOnly Property Server As String
            Get
                Return Session("Server")
            End Get
        End Property
        Public Shared ReadOnly Property Port As String
            Get
                Return Session("Port")
            End Get
        End Property
        Public Shared ReadOnly Property ServerVersionInfo As String
            Get
                Return Session("ServerVersionInfo")
            End Get
        End Property
        Public Shared ReadOnly Property ServerVersionXDSInfo As String
            Get
                Return Session("ServerVersionXDSInfo")
            End Get
        End Property
        Public Shared ReadOnly Property ShowNewVideos As Boolean
            Get
                Return Session("ShowNewVideos").Trim.ToLower = "true"
            End Get
        End Property

        ''' <summary>Characters start to start + length - 1 of a usersec's settings; "" when it has none.</summary>
        Public Shared Function ProcessRequestForUSERSEC(ByVal name As String, ByVal start As Integer, ByVal length As Integer) As String
            Dim records = QSSXDSProxy.USERSECRequestAll(New Databases.QSSCUSTM.USERSEC256, ServerDataType, False)
            If Not records.ContainsKey(name) Then Return ""
            Return Mid(CType(records(name), Databases.QSSCUSTM.USERSEC256).Parms.PadRight(72).Substring(0, 72), start, length)
        End Function

        Public Shared Sub TELTANORCloseQCC()
            AddStatus(1, "QCC session closed")
        End Sub

#Region "Help requests"
        ''' <summary>Queues a request in the form ProcessHelpRequest reads.</summary>
        Public Shared Sub HelpAddRequest(ByVal command As String, ByVal document As String, ByVal key As String, ByVal keyType As String)
            AppendTable("helprequests", "helpcmd|" & command & "^document|" & document & "^key|" & key & "^keytype|" & keyType)
        End Sub

        ''' <summary>Takes the oldest queued request; "" when there is none.</summary>
        Public Shared Function HELPGetRequest() As String
            If Not File.Exists(FileOf("helprequests")) Then Return ""
            Dim lines As List(Of String) = ReadTable("helprequests")
            If lines.Count = 0 Then Return ""
            WriteTable("helprequests", lines.GetRange(1, lines.Count - 1))
            Return lines(0)
        End Function

        ''' <summary>Looks a key up in the downloaded helpptag.txt: the full tag of that document, type and key, or "".</summary>
        Public Shared Sub HelpFindKey(ByVal manual As String, ByVal key As String, ByVal keyType As String, ByRef result As String)
            result = ""
            Dim tags As New clsDocumentTagProcessing
            Dim fileName As String = Path.Combine(TELTANORPathDataRoot, "docs", "helpptag.txt")
            If Not File.Exists(fileName) Then Exit Sub
            For Each line As String In File.ReadAllLines(fileName)
                tags.Add(line)
            Next
            For i As Integer = 0 To tags.Count - 1
                With tags.Tags(i)
                    If .ID = manual.Trim.ToLower AndAlso .TagType = keyType.Trim.ToLower AndAlso .Tag = key.Trim.ToLower Then
                        result = .FullTag
                        Exit Sub
                    End If
                End With
            Next
        End Sub

        Public Shared Sub HelpStoreProgramLinks(ByVal links() As String)
            Dim lines As New List(Of String)
            For Each link As String In links
                If link IsNot Nothing Then lines.Add(link)
            Next
            WriteTable("programlinks", lines)
        End Sub
#End Region

#Region "Security"
        Private Shared ReadOnly _Security As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Asks the server for the flags of a module; the store's security table has "app|module|task|enabled|access" lines.</summary>
        Public Shared Sub SecurityRequestForModule(ByVal app As String, ByVal moduleName As String)
            For Each line As String In ReadTable("security")
                Dim f() As String = (line & "||||").Split("|"c)
                If f(0).Trim.ToLower = app.Trim.ToLower And f(1).Trim.ToLower = moduleName.Trim.ToLower Then
                    _Security(f(0).Trim & "|" & f(1).Trim & "|" & f(2).Trim) = {f(3).Trim, f(4).Trim}
                End If
            Next
        End Sub

        Public Shared Sub SecurityRetrieveForModule(ByVal app As String, ByVal moduleName As String)
            For Each k As String In _Security.Keys
                If k.StartsWith(app & "|" & moduleName & "|", StringComparison.OrdinalIgnoreCase) Then Exit Sub
            Next
            SecurityRequestForModule(app, moduleName)
        End Sub

        Public Shared Function SecurityRetrieveEnabledFlag(ByVal app As String, ByVal moduleName As String, ByVal taskName As String, ByVal isModule As Boolean) As String
            Return SecurityFlag(app, moduleName, taskName, 0)
        End Function

        Public Shared Function SecurityRetrieveAccessFlag(ByVal app As String, ByVal moduleName As String, ByVal taskName As String, ByVal isModule As Boolean) As String
            Return SecurityFlag(app, moduleName, taskName, 1)
        End Function

        Private Shared Function SecurityFlag(ByVal app As String, ByVal moduleName As String, ByVal taskName As String, ByVal which As Integer) As String
            SecurityRetrieveForModule(app, moduleName)
            Dim key As String = app.Trim & "|" & moduleName.Trim & "|" & taskName.Trim
            If _Security.ContainsKey(key) Then Return _Security(key)(which)
            Return ""
        End Function
#End Region

        ''' <summary>Shows the session and the status lines collected by AddStatus.</summary>
        Public Shared Sub ShowStatus(ByVal title As String)
            Dim text As String = "User: " & UserName & vbCrLf & "Server: " & Server & vbCrLf & "Port: " & Port & vbCrLf &
                "Server version: " & ServerVersionInfo & vbCrLf & "XDS version: " & ServerVersionXDSInfo & vbCrLf & vbCrLf &
                String.Join(vbCrLf, _StatusLines)
            Using f As New Form With {.Text = title, .Width = 700, .Height = 500, .StartPosition = FormStartPosition.CenterScreen}
                f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = text})
                f.ShowDialog(_MainForm)
            End Using
        End Sub
    End Class

    Public Class QSSXDSProxy
        Public Class SettingsEntryNET
        End Class

        Private Shared _SettingsTable As String = ""
        Private Shared _Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _SettingsUpdates As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _RequestedMF As New List(Of String)
        Private Shared ReadOnly _MasterFiles As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

        ''' <summary>A settings table has "section|key|value" lines.</summary>
        Friend Shared Sub LoadSettings(ByVal table As String)
            _SettingsTable = table
            _Settings = ReadPairs(table)
        End Sub

        Public Shared Function SettingValue(ByVal section As String, ByVal key As String, ByVal defaultValue As Object) As String
            If _Settings.ContainsKey(section & "|" & key) Then Return _Settings(section & "|" & key)
            Return CStr(defaultValue)
        End Function

        Public Shared Sub AddSettingsUpdate(ByVal section As String, ByVal key As String, ByVal value As String, ByVal description As String, ByVal isGlobal As Boolean)
            _SettingsUpdates(section & "|" & key) = value
        End Sub

        ''' <summary>Stores the queued settings updates.</summary>
        Public Shared Sub UpdateSettings()
            For Each update As KeyValuePair(Of String, String) In _SettingsUpdates
                _Settings(update.Key) = update.Value
            Next
            _SettingsUpdates.Clear()
            Dim lines As New List(Of String)
            For Each setting As KeyValuePair(Of String, String) In _Settings
                lines.Add(setting.Key & "|" & setting.Value)
            Next
            WriteTable(_SettingsTable, lines)
        End Sub

        Public Shared Sub HelpLaunched(ByVal info As String)
            AppendTable("helplog", info)
        End Sub

        ''' <summary>Every usersec of the session; the usersec table has "name|settings|origin|origin detail" lines.</summary>
        Public Shared Function USERSECRequestAll(ByVal template As IMasterfileRetriever, ByVal dataType As Integer, ByVal refresh As Boolean) As Dictionary(Of String, IMasterfileRetriever)
            Dim records As New Dictionary(Of String, IMasterfileRetriever)(StringComparer.OrdinalIgnoreCase)
            Dim lines As List(Of String) = ReadTable("usersec")
            For i As Integer = 0 To lines.Count - 1
                ReportProgress(CInt(i * 100 / lines.Count), "Getting usersecs")
                Dim f() As String = (lines(i) & "|||").Split("|"c)
                If Not records.ContainsKey(f(0).Trim) Then records.Add(f(0).Trim, template.FromRecord(f(0).Trim.PadRight(8) & f(1).PadRight(72).Substring(0, 72) & f(2).PadRight(8) & f(3).PadRight(8)))
            Next
            CloseProgress()
            Return records
        End Function

        Public Shared Sub ADDMF(ByVal masterfile As String, ByVal key As String)
            _RequestedMF.Add(masterfile)
        End Sub

        ''' <summary>Reads the requested master files (a table each, a record a line) and answers through the callback.</summary>
        Public Shared Sub GetRequestedMF()
            For i As Integer = 0 To _RequestedMF.Count - 1
                ReportProgress(CInt(i * 100 / _RequestedMF.Count), "Getting " & _RequestedMF(i))
                _MasterFiles(_RequestedMF(i)) = ReadTable(_RequestedMF(i))
            Next
            _RequestedMF.Clear()
            CloseProgress()
            If _XDSCallBack IsNot Nothing Then _XDSCallBack.MasterfilesReceived(Nothing)
        End Sub

        ''' <summary>Puts the records of a received master file into target, keyed by their record number.</summary>
        Public Shared Sub SetupMF(ByVal masterfile As String, ByVal name As String, ByVal target As Dictionary(Of String, Object), ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String)
            If Not _MasterFiles.ContainsKey(masterfile) Then Exit Sub
            For i As Integer = 0 To _MasterFiles(masterfile).Count - 1
                target(i.ToString("00000")) = _MasterFiles(masterfile)(i)
            Next
        End Sub

        Public Shared Function ReturnMFAsObjectDictionary(ByVal source As Dictionary(Of String, Object), ByVal template As IMasterfileRetriever, ByVal dataType As Integer) As Dictionary(Of String, IMasterfileRetriever)
            Dim records As New Dictionary(Of String, IMasterfileRetriever)
            For Each record As KeyValuePair(Of String, Object) In source
                records.Add(record.Key, template.FromRecord(CStr(record.Value)))
            Next
            Return records
        End Function
    End Class

End Namespace
