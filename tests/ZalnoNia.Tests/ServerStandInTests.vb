<Collection("program")>
Public Class ServerStandInTests
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    <Fact>
    Public Sub StartReceivesSettingsUsersecRulesAndCustomerRecords()
        Assert.True(__SettingsReceived)
        Assert.Equal("secret1 N", _SecuritySettings("HLPHSD01").TrimEnd)
        Assert.True(Enumerable.Range(0, _HELPDOCS.Count).Any(Function(i) _HELPDOCS.Docs(i).MY_ID = "custsec"))
        Assert.True(TestRoot.WaitFor(Function() Program.Root.Log.Contains("EntryPoint - before app run")))
    End Sub

    <Fact>
    Public Sub UsersecRequestShowsTheSessionUsersecsWithSettingsAndOrigin()
        Program.Request("usersec", "", "", Function() _mainForm.CtrlUsersecSearch IsNot Nothing AndAlso _mainForm.CtrlUsersecSearch.Visible)
        Dim rows = Program.OnUI(Function() _mainForm.CtrlUsersecSearch.dgvUserSec.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) r.Cells("colUsersecID").Value.ToString.Trim & "|" & r.Cells("colUsersec").Value.ToString.TrimEnd("^"c) & "|" & r.Cells("colUsersecOrigin").Value.ToString).ToList)
        Assert.Contains("APPRINT|LASER1^^2|DISTRICT:0042", rows)
        Assert.Contains("APAUTO|Y^^N^^Y^^30|$GLOBAL", rows)
    End Sub

    <Fact>
    Public Sub ShowmainRequestShowsTheWindowWithTheDocuments()
        Program.Request("showmain", "", "", Function() _mainForm.CtrlQSSNETSearch IsNot Nothing AndAlso _mainForm.CtrlQSSNETSearch.Visible)
    End Sub

    <Fact>
    Public Sub SettingsSavedAtClosingAreAppliedAtTheNextStart()
        Program.Request("showmain", "", "", Function() True)
        Program.OnUI(Sub()
                         _mainForm.Size = New Size(1001, 702)
                         _mainForm.Close()
                     End Sub)
        Dim settings As String = Path.Combine(Program.Root.Path, "xds", "settings_jdoe_zalnonia.txt")
        Assert.True(TestRoot.WaitFor(Function() File.ReadAllText(settings).Contains("GENERAL|frmmain-height|702")))
        ' the next start: the settings are fetched, and the main form applies them when it loads
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "QSYS", "ZalnoNia", "GENERAL", Nothing, False, False)
        Assert.Equal(New Size(1001, 702), Program.OnUI(Function()
                                                           _mainForm.Size = New Size(950, 660)
                                                           _mainForm.ApplySettings()
                                                           Return _mainForm.Size
                                                       End Function))
    End Sub

    <Fact>
    Public Sub ClearSettingsOnExitPutsTheWindowSettingsBack()
        Program.Request("showmain", "", "", Function() True)
        Program.OnUI(Sub()
                         _mainForm.tsmClearSettings.PerformClick()
                         _mainForm.Size = New Size(1003, 703)
                         _mainForm.Close()
                     End Sub)
        Dim settings As String = Path.Combine(Program.Root.Path, "xds", "settings_jdoe_zalnonia.txt")
        Try
            Assert.True(TestRoot.WaitFor(Function() File.ReadAllLines(settings).Intersect({"GENERAL|frmmain-height|802", "GENERAL|frmmain-width|886", "GENERAL|frmmain-top|0"}).Count = 3), File.ReadAllText(settings))
        Finally
            Program.OnUI(Sub() _mainForm.tsmClearSettings.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub ClientServerStatusShowsTheSessionAndStatusLines()
        Program.Click(Function() _mainForm.tsmShowStatus)
        Dim text As String = Program.CloseDialog("ZalnoNia Client-Server Status")
        Assert.Contains("Server: localhost", text)
        Assert.Contains("CreateNewVideoandDocumentsFile - Done", text)
    End Sub
End Class
