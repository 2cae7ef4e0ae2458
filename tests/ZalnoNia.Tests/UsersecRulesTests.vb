''' <summary>
''' Tests of CheckUsersec that replace the program's shared _SecuritySettings with rules of their
''' own. They put back the copy taken at construction in Dispose, because the collection's other
''' tests use the same dictionary. SetRules takes key-value pairs and pads each value to 60
''' characters. Keys are HLP plus the type for the default record, with a two-digit suffix for slot
''' records.
''' </summary>
<Collection("program")>
Public Class UsersecRulesTests
    Implements IDisposable

    ' The running program's rules, put back after each test.
    Private ReadOnly _ProgramRules As New Dictionary(Of String, String)(_SecuritySettings)

    Public Sub Dispose() Implements IDisposable.Dispose
        _SecuritySettings.Clear()
        For Each rule As KeyValuePair(Of String, String) In _ProgramRules
            _SecuritySettings.Add(rule.Key, rule.Value)
        Next
    End Sub

    Private Sub SetRules(ParamArray rules() As String)
        _SecuritySettings.Clear()
        For i As Integer = 0 To rules.Length - 1 Step 2
            ' Arguments are read two at a time, so an odd count throws on the last key's missing
            ' value.
            _SecuritySettings.Add(rules(i), rules(i + 1).PadRight(60))
        Next
    End Sub

    <Fact>
    Public Sub DefaultComesFromTheTypeRecordAndAMissingOneAllows()
        SetRules()
        Assert.True(CheckUsersec("HSD", "secret1 "))
        SetRules("HLPHSD", "N")
        Assert.False(CheckUsersec("HSD", "secret1 "))
    End Sub

    <Fact>
    Public Sub SlotFlaggedNDeniesWhenTheDefaultAllows()
        SetRules("HLPHSD", "Y", "HLPHSD01", "other1  Y secret1 N")
        Assert.False(CheckUsersec("HSD", "secret1 "))
        Assert.True(CheckUsersec("HSD", "other1  "))
        ' the slot ID is compared with its padding
        Assert.True(CheckUsersec("HSD", "secret1"))
    End Sub

    <Fact>
    Public Sub SlotNotFlaggedNAllowsWhenTheDefaultDenies()
        SetRules("HLPHSU", "N", "HLPHSU01", "usrhide Y", "HLPHSU02", "usrhide N")
        Assert.True(CheckUsersec("HSU", "usrhide "))
        Assert.False(CheckUsersec("HSU", "nothere "))
    End Sub

    <Fact>
    Public Sub ABlankSlotEndsTheRecord()
        SetRules("HLPHSV", "Y", "HLPHSV01", "          vidhide N")
        Assert.True(CheckUsersec("HSV", "vidhide "))
    End Sub
End Class
