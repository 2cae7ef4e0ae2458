' Holds one help-menu record as a tree node. FromString cuts a fixed-column text line into fields,
' and each field's setter passes the value to GetFixedLengthString with the same width as that
' field's column. RetrieveLoaded builds nodes from every usable line of the module-level
' _HELPMD_RAW array, so that array must be filled first. Setting Description also sets the node's
' Text and Name, which a TreeView shows and keys by. Shared and instance helpers then sort nodes
' into modules and tasks and decide whether each is shown.
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines

<Serializable()> Public Class LinkNode
    Inherits TreeNode


    Private Shared _IsSearching As Boolean
    Private Shared _IsProcessing As Boolean

    Private Shared _SearchResults() As LinkNode

    Private _RequiresLogging As Boolean = True
    Friend Shared ReadOnly BUFFER_LENGTH As Integer = 100

    ''' <summary>
    ''' Starts DESCorURL as 210 spaces, the same width FromString cuts for that field, so a node
    ''' built directly still has a full-width value.
    ''' </summary>
    Public Sub New()
        'initialize the PHYSICAL size of the buffer
        _DESCorURL = Space(210)
    End Sub

    Public Property Enabled As Boolean = True
    Public Property ModuleOrTaskFlag() As String
    Public Property ModuleOrTaskName() As String
    Public Property DESCorURL() As String
    Public Property TitleBarDescription() As String
    Private _SecurityFlag As String
    Public Property SecurityFlag() As String
        Get
            Return _SecurityFlag
        End Get
        Set(ByVal Value As String)
            _SecurityFlag = GetFixedLengthString(Value, 1, " "c, True)
        End Set
    End Property
    Private _URL_PASSWORD As String
    Public Property URL_PASSWORD() As String
        Get
            Return _URL_PASSWORD
        End Get
        Set(ByVal Value As String)
            _URL_PASSWORD = GetFixedLengthString(Value, 8, " "c, True)
        End Set
    End Property
    Private _Category_3 As String
    Public Property Category_3() As String
        Get
            Return _Category_3
        End Get
        Set(ByVal Value As String)
            _Category_3 = GetFixedLengthString(Value, 4, " "c, True)
        End Set
    End Property
    Private _Category_2 As String
    Public Property Category_2() As String
        Get
            Return _Category_2
        End Get
        Set(ByVal Value As String)
            _Category_2 = GetFixedLengthString(Value, 4, " "c, True)
        End Set
    End Property
    Private _Category_1 As String
    Public Property Category_1() As String
        Get
            Return _Category_1
        End Get
        Set(ByVal Value As String)
            _Category_1 = GetFixedLengthString(Value, 4, " "c, True)
        End Set
    End Property
    Private _Version As String
    Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal Value As String)
            _Version = GetFixedLengthString(Value, 2, " "c, True)
        End Set
    End Property
    Private _Description As String
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = GetFixedLengthString(Value, 50, " "c, True)
            ' Text and Name get the trimmed value while the stored field keeps its 50-column
            ' width, so the label and ToString differ only by padding.
            Text = Trim(_Description)
            Name = Trim(_Description)
        End Set
    End Property
    Private _MasterFileID As String
    Public Property MasterFileID() As String
        Get
            Return _MasterFileID
        End Get
        Set(ByVal Value As String)
            _MasterFileID = GetFixedLengthString(Value, 4, " "c, True)
        End Set
    End Property
    Private _RecordType As String
    Public Property RecordType() As String
        Get
            Return _RecordType
        End Get
        Set(ByVal Value As String)
            _RecordType = GetFixedLengthString(Value, 1, " "c, True)
        End Set
    End Property


    ''' <summary>
    ''' Flag 'X' with ID '0012' gives False; flag ' ' with ID '0012' gives True; any flag with a
    ''' blank ID gives False.
    ''' </summary>
    Public Shared Function ShouldLinkNodeBeDisplayed(ByVal theLN As LinkNode) As Boolean
        'Should we display the given link node based on its securityflag and masterfileid?
        If Trim(theLN.SecurityFlag) = "X" Then Return False
        If Trim(theLN.MasterFileID).Length < 1 Then Return False
        Return True
    End Function

    Public Shared Function FromString(ByVal buffer As String) As LinkNode
        ' Padding to 310 keeps every Substring below in range even for a short or empty line,
        ' since the last field ends at column 300. Columns 5 and 89 are skipped, and
        ' TitleBarDescription is not set from the record.
        buffer = buffer.PadRight(310)

        Dim LN As New LinkNode
        With LN
            .RecordType = buffer.Substring(0, 1)
            .MasterFileID = buffer.Substring(1, 4)
            .Description = buffer.Substring(6, 50)
            .Version = buffer.Substring(56, 2)
            .Category_1 = buffer.Substring(58, 4)
            .Category_2 = buffer.Substring(62, 4)
            .Category_3 = buffer.Substring(66, 4)
            .URL_PASSWORD = buffer.Substring(70, 8)
            .ModuleOrTaskFlag = buffer.Substring(78, 1)
            .ModuleOrTaskName = buffer.Substring(79, 10)
            .DESCorURL = buffer.Substring(90, 210)
        End With
        Return LN
    End Function

    Protected Friend Shared Function RetrieveLoaded() As LinkNode()
        Dim idx As Integer
        ' Each call replaces the shared result array. Because it starts with one empty slot, a
        ' source with no usable lines returns a one-element array holding Nothing, not an empty
        ' array.
        ReDim _SearchResults(0)
        idx = -1

        For Each dline As String In _HELPMD_RAW
            ' Lines that are empty or begin with a space or ';' are skipped. PadRight(1) lets the
            ' first-character test run safely on an empty line, because Or evaluates every
            ' operand. For lines '', ';note' and 'R0012...', only the third becomes a node, at
            ' index 0.
            If dline.Length < 1 Or dline.PadRight(1).Substring(0, 1) = " " Or dline.PadRight(1).Substring(0, 1) = ";" Then
                'skip this line - it's blank
            Else
                idx += 1
                ReDim Preserve _SearchResults(idx)
                ' Each kept line is cut or padded to exactly 300 columns before parsing.
                _SearchResults(idx) = FromString(dline.PadRight(300).Substring(0, 300))
            End If
        Next

        Return _SearchResults
    End Function

    ''' <summary>
    ''' The shared forms return False for Nothing. The flag must be exactly uppercase M or T, so 'm'
    ''' counts as neither.
    ''' </summary>
    Public Shared Shadows Function IsModule(ByVal LN As LinkNode) As Boolean
        If LN Is Nothing Then Return False
        Return LN.ModuleOrTaskFlag = "M"
    End Function

    Public Shared Shadows Function IsTask(ByVal LN As LinkNode) As Boolean
        If LN Is Nothing Then Return False
        Return LN.ModuleOrTaskFlag = "T"
    End Function

    Public Shared Shadows Function IsModuleOrTask(ByVal LN As LinkNode) As Boolean
        If LN Is Nothing Then Return False
        Return LN.IsModule Or LN.IsTask
    End Function

    ''' <summary>
    ''' Returns a memberwise copy rather than the base TreeNode clone, so the copy's fields refer to
    ''' the same objects as the original's.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return MyBase.MemberwiseClone
    End Function

    ''' <summary>
    ''' Returns the stored fixed-width Description, not the trimmed Text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Description
    End Function

    Public Shadows Function IsModule() As Boolean
        Return ModuleOrTaskFlag = "M"
    End Function

    Public Shadows Function IsTask() As Boolean
        Return ModuleOrTaskFlag = "T"
    End Function

    Public Shadows Function IsModuleOrTask() As Boolean
        Return IsModule() Or IsTask()
    End Function

    Public Property Writable() As Boolean = True

End Class
