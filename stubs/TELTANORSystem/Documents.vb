' Stand-in for the vendor framework's help catalogue: the records of helpqss.txt and HELPCUST
' (clsDocumentProcessing, clsDocument) and the tags of helpptag.txt (clsDocumentTagProcessing).

''' <summary>One record of the help catalogue.</summary>
Public Class clsDocument
    Public Enum DescOption
        noDescriptionAllowed = 1
        DescriptionNotUsed = 1
        VID_REF_OVERRIDE_GEN_HELP_DIR = 1
        bothDescriptionsAllowed = 2
        DescriptionConcatenated = 2
        VID_REF_PROGRAM = 2
        optionalDescription = 3
        DescriptionReplace = 3
        VID_REF_TEXT_ONLY = 3
        requiredDescription = 4
    End Enum

    Public Property Line_Type As String = ""
    Public Property MY_ID As String = ""
    Public Property Link_ID As String = ""
    Public Property ShortDesc As String = ""
    Public Property LongDescAll As String = ""
    Public Property KeyWordsAll As String = ""
    Public Property FileLocation As String = ""
    Public Property FileLocation_OLD As String = ""
    Public Property FileLinkType As String = ""
    Public Property FileAudienceType As String = ""
    Public Property TheType As String = ""
    Public Property Parms As String = ""
    Public Property Security_ID As String = ""
    Public Property User_Doc_SecurityLevel As String = ""
    Public Property Usersec_Visible As Boolean
    Public Property UpdateDate As String = ""
    Public Property TimeStart As String = ""
    Public Property TimeEnd As String = ""
    Public Property Description_Option As DescOption = DescOption.requiredDescription
End Class

''' <summary>
''' The help catalogue. Each line is fixed-width, columns counted from 0:
'''   0-3     line type, trimmed and lower-cased into Line_Type (4 is a separator, ":" or " ")
'''   5-34    MY_ID
'''   36-115  ShortDesc
'''   117-124 UpdateDate, yyyyMMdd                       (surv: start date)
'''   126-133 Security_ID                                (surv: end date)
'''   135-434 the link: FileLocation of doc, vido and surv lines; its first 30 characters are
'''           Link_ID, the MY_ID of the record a link line points at
'''   435     FileLinkType ("u": a web address)
'''   436-437 FileAudienceType (0 and 1 are for users, others are technical)
'''   438     User_Doc_SecurityLevel, a digit compared with the access level
'''   439     Usersec_Visible: N hides the record from the usersec panel
'''   440     Description_Option: n, b, o or r (blank counts as r)
'''   441-448 TheType (howto, quiktip, demo, training)
'''   449-456 TimeStart and 457-464 TimeEnd, h:mm:ss
'''   465-499 Parms
''' helpqss.txt lines arrive padded to 500, HELPCUST records padded to 256, so these carry no
''' more than the link's first 121 characters and none of the columns after it. desc lines keep
''' their ID at 4-33 and their text from 39 (ucAnnounce reads them); they are kept as records
''' that no kind matches, as are surv lines, whose columns above are the announcement's.
''' A FileLocation without a scheme or host (such as guide.pdf) is taken relative to the
''' default document URL, and FileLocation_OLD keeps it as written.
''' long and keyw lines carry no record of their own: their text from 36 is added to the
''' LongDescAll or KeyWordsAll of the latest record with their MY_ID.
''' Line types and the kinds (DocLineType) that match them:
'''   doc  a document              doc, docprocDocuments
'''   vido a video                 vids, DocumentHeader
'''   time a video's time index    Time, TimeIndex (MY_ID the video's)
'''   prog a program               program, docprocProgramIDs, TELTANOR (Link_ID its down line)
'''   idf  a program's key         idf (MY_ID the program's, ShortDesc the key)
'''   down a program description   down
'''   qtip program to document     qickTip, docprocDocumentProgramLink (MY_ID the program's)
'''   pvid program to video        video, and Usersec as ucVideo reads it (MY_ID the program's);
'''                                written with Usersec_Visible N, so the usersec panel skips them
'''   pusr program to usersec      ProgramUsersec
'''   ushp usersec help            UsersecHelp, Usersec (MY_ID the usersec)
'''   conf the access level        config
''' A line of any other type, or one without a MY_ID, can't be read: it sets
''' Document_Had_Error_Loading and is not added.
''' </summary>
Public Class clsDocumentProcessing
    Public Enum DocLineType
        doc
        docprocDocuments = doc
        vids
        DocumentHeader = vids
        Time
        TimeIndex = Time
        program
        docprocProgramIDs = program
        TELTANOR = program
        qickTip
        docprocDocumentProgramLink = qickTip
        video
        ProgramUsersec
        UsersecHelp
        Usersec
        idf
        down
        config
    End Enum

    Private Shared ReadOnly _Kinds As New Dictionary(Of DocLineType, String()) From {
        {DocLineType.doc, {"doc"}}, {DocLineType.vids, {"vido"}}, {DocLineType.Time, {"time"}},
        {DocLineType.program, {"prog"}}, {DocLineType.qickTip, {"qtip"}}, {DocLineType.video, {"pvid"}},
        {DocLineType.ProgramUsersec, {"pusr"}}, {DocLineType.UsersecHelp, {"ushp"}}, {DocLineType.Usersec, {"ushp", "pvid"}},
        {DocLineType.idf, {"idf"}}, {DocLineType.down, {"down"}}, {DocLineType.config, {"conf"}}}
    Private Shared ReadOnly _OtherTypes As String() = {"surv", "desc"}

    Private ReadOnly _Docs As New List(Of clsDocument)
    Private ReadOnly _Empty As New clsDocument

    Public Property Document_Had_Error_Loading As Boolean

    ''' <summary>The records; Docs(Count) is an empty record that no kind matches.</summary>
    Public ReadOnly Property Docs(ByVal index As Integer) As clsDocument
        Get
            If index = _Docs.Count Then Return _Empty
            Return _Docs(index)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDocument
        Get
            Return Docs(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _Docs.Count
        End Get
    End Property

    Public Function MatchLineType(ByVal lineType As String, ByVal wanted As DocLineType) As Boolean
        Return Array.IndexOf(_Kinds(wanted), If(lineType, "").Trim.ToLower) > -1
    End Function

    Public Sub Add(ByVal line As String, ByVal defaultDocumentURL As String)
        line = line.PadRight(500)
        Dim lineType As String = line.Substring(0, 4).Trim.ToLower
        Dim id As String = line.Substring(5, 30).Trim
        Dim known As Boolean = Array.IndexOf(_OtherTypes, lineType) > -1 Or lineType = "long" Or lineType = "keyw"
        For Each types As String() In _Kinds.Values
            If Array.IndexOf(types, lineType) > -1 Then known = True
        Next
        If id.Length = 0 Or Not known Then
            Document_Had_Error_Loading = True
            Exit Sub
        End If
        If lineType = "long" Or lineType = "keyw" Then
            Dim record As clsDocument = Nothing
            For Each d As clsDocument In _Docs
                If d.MY_ID = id Then record = d
            Next
            If record Is Nothing Then
                Document_Had_Error_Loading = True
            ElseIf lineType = "long" Then
                record.LongDescAll &= line.Substring(36).Trim & " "
            Else
                record.KeyWordsAll &= line.Substring(36).Trim & " "
            End If
            Exit Sub
        End If

        Dim doc As New clsDocument With {
            .Line_Type = lineType, .MY_ID = id, .ShortDesc = line.Substring(36, 80).Trim, .UpdateDate = line.Substring(117, 8).Trim,
            .Security_ID = line.Substring(126, 8), .FileLocation = line.Substring(135, 300).Trim, .Link_ID = line.Substring(135, 30).Trim,
            .FileLinkType = line.Substring(435, 1).Trim.ToLower, .FileAudienceType = line.Substring(436, 2).Trim, .User_Doc_SecurityLevel = line.Substring(438, 1).Trim,
            .Usersec_Visible = line.Substring(439, 1).ToUpper <> "N", .TheType = line.Substring(441, 8).Trim, .TimeStart = line.Substring(449, 8).Trim,
            .TimeEnd = line.Substring(457, 8).Trim, .Parms = line.Substring(465, 35).Trim}
        Select Case line.Substring(440, 1).ToLower
            Case "n" : doc.Description_Option = clsDocument.DescOption.noDescriptionAllowed
            Case "b" : doc.Description_Option = clsDocument.DescOption.bothDescriptionsAllowed
            Case "o" : doc.Description_Option = clsDocument.DescOption.optionalDescription
        End Select
        Dim location As String = doc.FileLocation
        If location.Length > 0 And Not location.Contains("://") And (Not location.Contains("/") OrElse Not location.Split("/"c)(0).IndexOfAny({"."c, ":"c}) > -1) Then
            doc.FileLocation_OLD = location
            doc.FileLocation = defaultDocumentURL & location
        End If
        _Docs.Add(doc)
    End Sub

    ''' <summary>Drops every program link whose target record is missing.</summary>
    Public Sub CheckProgVidoUserDocLinks()
        Dim targets As New Dictionary(Of String, DocLineType) From {
            {"prog", DocLineType.down}, {"qtip", DocLineType.doc}, {"pvid", DocLineType.vids}, {"pusr", DocLineType.UsersecHelp}}
        For i As Integer = _Docs.Count - 1 To 0 Step -1
            If targets.ContainsKey(_Docs(i).Line_Type) Then
                Dim found As Boolean = False
                For Each d As clsDocument In _Docs
                    If MatchLineType(d.Line_Type, targets(_Docs(i).Line_Type)) And d.MY_ID = _Docs(i).Link_ID Then found = True
                Next
                If Not found Then _Docs.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>Orders the records by type and ID, keeping the order of equal ones.</summary>
    Public Sub SortMe()
        Dim sorted As List(Of clsDocument) = StableSorted(Of clsDocument)(_Docs, AddressOf ByTypeAndID)
        _Docs.Clear()
        _Docs.AddRange(sorted)
    End Sub

    Private Function ByTypeAndID(ByVal a As clsDocument, ByVal b As clsDocument) As Integer
        If a.Line_Type <> b.Line_Type Then Return String.CompareOrdinal(a.Line_Type, b.Line_Type)
        Return String.Compare(a.MY_ID, b.MY_ID, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>A usersec help ID against a session usersec ID, which may come with "^" for inner spaces and padding.</summary>
    Public Function UsersecsMatch(ByVal docUsersecId As String, ByVal sessionUsersecId As String) As Boolean
        Return String.Equals(docUsersecId.Trim, sessionUsersecId.Replace("^"c, " "c).Trim, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

''' <summary>One line of helpptag.txt: a key (tag) inside a document.</summary>
Public Class clsDocumentTag
    Public Property ID As String = ""
    Public Property FullTag As String = ""
    Public Property TagType As String = ""
    Public Property Tag As String = ""
End Class

''' <summary>
''' The tags of helpptag.txt: the document ID in columns 0-29 and the full tag from column 30,
''' such as M1234.us.hlphsd: TagType is the part between its first two dots, Tag the rest.
''' </summary>
Public Class clsDocumentTagProcessing
    Private _Tags As New List(Of clsDocumentTag)
    Private ReadOnly _Empty As New clsDocumentTag

    ''' <summary>The tags; Tags(Count) is an empty tag.</summary>
    Public ReadOnly Property Tags(ByVal index As Integer) As clsDocumentTag
        Get
            If index = _Tags.Count Then Return _Empty
            Return _Tags(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _Tags.Count
        End Get
    End Property

    Public Sub Add(ByVal line As String)
        line = line.PadRight(30)
        Dim fullTag As String = line.Substring(30).Trim
        Dim parts() As String = fullTag.Split("."c)
        _Tags.Add(New clsDocumentTag With {.ID = line.Substring(0, 30).Trim.ToLower, .FullTag = fullTag,
                  .TagType = If(parts.Length > 1, parts(1).ToLower, ""), .Tag = If(parts.Length > 2, String.Join(".", parts, 2, parts.Length - 2).ToLower, "")})
    End Sub

    Public Sub SortMe()
        _Tags = StableSorted(Of clsDocumentTag)(_Tags, AddressOf ByTypeAndID)
    End Sub

    Private Function ByTypeAndID(ByVal a As clsDocumentTag, ByVal b As clsDocumentTag) As Integer
        If a.TagType <> b.TagType Then Return String.CompareOrdinal(a.TagType, b.TagType)
        Return String.CompareOrdinal(a.ID, b.ID)
    End Function
End Class

Friend Module Sorting
    ''' <summary>The items in order, keeping the order of equal ones, as the framework's sorts do.</summary>
    Friend Function StableSorted(Of T)(ByVal items As IEnumerable, ByVal order As Comparison(Of T)) As List(Of T)
        Dim sorted As New List(Of T)
        For Each item As T In items
            Dim at As Integer = sorted.Count
            Do While at > 0 AndAlso order(sorted(at - 1), item) > 0
                at -= 1
            Loop
            sorted.Insert(at, item)
        Next
        Return sorted
    End Function
End Module
