' Stand-in for the vendor framework's constants, enumerations, structures and the QSSCUSTM
' record types that ZalnoNia uses.
Namespace ConstantsAndStructures.TELTANOREnumerations
    Public Enum TELTANORStatusStripMode
        Active = 1
    End Enum

    Public Enum DATA_FORM_MODE
        MODE_MAINTENANCE = 1
    End Enum

    ''' <summary>Where a text box's caption label stands. 0 has no name.</summary>
    Public Enum TELTANORCaptionlabelPosition
        TELTANORLeft = 1
        XMLDefined = 2
        TELTANORUnknownPosition = 3
    End Enum

    ''' <summary>What a text box accepts. 0 has no name.</summary>
    Public Enum TELTANORTextSpec
        None = 1
        gAnyChar = 2
        TELTANORUnknownText = 3
    End Enum
End Namespace

Namespace ConstantsAndStructures.TELTANORDataStructures
    Public Structure ServerTaskInfo
        Public Task_App As String
        Public Task_Module As String
        Public Task_Task As String
    End Structure
End Namespace

Namespace Databases.QSSCUSTM
    ''' <summary>A 256-character QSSCUSTM record: an 8-character program (or usersec) name, then its parameters.</summary>
    Public Class USERSEC256
        Implements TELTANORNetBase.IMasterfileRetriever

        Public Property Program As String = ""
        Public Property Parms As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal source As Object)
        End Sub

        Public Function FromRecord(ByVal record As String) As TELTANORNetBase.IMasterfileRetriever Implements TELTANORNetBase.IMasterfileRetriever.FromRecord
            Return New USERSEC256 With {.Program = record.PadRight(8).Substring(0, 8).TrimEnd, .Parms = record.PadRight(8).Substring(8)}
        End Function
    End Class
End Namespace
