''' <summary>
''' Tests that run against the shared RunningProgram fixture of the "program" collection, so they
''' drive the one in-process main form and share its state with the other tests in that collection.
''' The settings test closes the main form so it writes the settings file. It then fetches the
''' settings again and calls ApplySettings, which stands for the next start. It clicks the
''' clear-settings item once more in Finally, so the click does not carry over to later tests. The
''' status test posts a menu click without waiting and reads the dialog it opens.
''' </summary>
<Collection("program")>
Public Class SettingsAndStatusTests
    Private ReadOnly Program As RunningProgram

    Public Sub New(ByVal program As RunningProgram)
        Me.Program = program
    End Sub

    <Fact>
    Public Sub SettingsSavedAtClosingAreAppliedAtTheNextStartAndClearedOnExitWhenAsked()
        Program.Request("showmain", "", "", Function() True)
        Program.OnUI(Sub()
                         _mainForm.Size = New Size(1001, 702)
                         _mainForm.Close()
                     End Sub)
        Dim settings As String = Path.Combine(Program.Root.Path, "xds", "settings_jdoe_zalnonia.txt")
        Assert.True(TestRoot.WaitFor(Function() File.ReadAllText(settings).Contains("GENERAL|frmmain-height|702")))
        ' the next start: the settings are fetched, and the main form applies them when it loads
        TELTANORStartup.GetSettings(TELTANORClass.UserName, "QSYS", "ZalnoNia", "GENERAL", Nothing, False, False)
        ' The form is set to another size first, so getting 1001 by 702 back shows that
        ' ApplySettings took the fetched values.
        Assert.Equal(New Size(1001, 702), Program.OnUI(Function()
                                                           _mainForm.Size = New Size(950, 660)
                                                           _mainForm.ApplySettings()
                                                           Return _mainForm.Size
                                                       End Function))
        ' Clear Settings on Exit puts the window settings back to the first start's
        Program.Request("showmain", "", "", Function() True)
        Program.OnUI(Sub()
                         _mainForm.tsmClearSettings.PerformClick()
                         _mainForm.Close()
                     End Sub)
        Try
            ' Intersect keeps only lines found in both, so a count of 3 means all three
            ' first-start window lines were written; the file text is the failure message.
            Assert.True(TestRoot.WaitFor(Function() File.ReadAllLines(settings).Intersect({"GENERAL|frmmain-height|802", "GENERAL|frmmain-width|886", "GENERAL|frmmain-top|0"}).Count = 3), File.ReadAllText(settings))
        Finally
            Program.OnUI(Sub() _mainForm.tsmClearSettings.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub ClientServerStatusShowsTheStatusLines()
        Program.Click(Function() _mainForm.tsmShowStatus)
        ' Click posts the click with BeginInvoke, so the modal status dialog does not block the
        ' test; CloseDialog waits for it and returns its controls' text.
        Assert.Contains("CreateNewVideoandDocumentsFile - Done", Program.CloseDialog("ZalnoNia Client-Server Status"))
    End Sub
End Class
