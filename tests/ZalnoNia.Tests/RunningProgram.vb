''' <summary>
''' ZalnoNia started in this process as it starts itself: EntryPoint.main on its own thread,
''' which then runs the main form's message loop. Once a process: main keeps its state.
''' </summary>
Public Class RunningProgram
    Implements IDisposable

    Friend ReadOnly Root As New TestRoot(catalogue:=True)

    Public Sub New()
        DocServer.EnsureRunning()
        Environment.SetEnvironmentVariable("TELTANOR_DATAROOT", Root.Path)
        Dim main As New Threading.Thread(Sub() EntryPoint.main(New String() {})) With {.IsBackground = True}
        main.SetApartmentState(Threading.ApartmentState.STA)
        main.Start()
        If Not TestRoot.WaitFor(Function() Root.Log.Contains("EntryPoint - show mainform") AndAlso _mainForm.IsHandleCreated) Then Throw New TimeoutException(Root.Log)
    End Sub

    ''' <summary>Runs f on the program's UI thread.</summary>
    Public Function OnUI(Of T)(ByVal f As Func(Of T)) As T
        Return CType(_mainForm.Invoke(f), T)
    End Function

    Public Sub OnUI(ByVal action As Action)
        _mainForm.Invoke(action)
    End Sub

    ''' <summary>Posts a help request as the suite's programs do, and waits until the window shows it.</summary>
    Public Sub Request(ByVal command As String, ByVal document As String, ByVal key As String, ByVal shown As Func(Of Boolean))
        TELTANORSystem.TELTANORNetBase.TELTANORClass.HelpAddRequest(command, document, key, "")
        ' the request pumps messages while it shows the window, so it is given time to end
        If TestRoot.WaitFor(Function() OnUI(Function() _mainForm.Visible AndAlso shown())) Then
            Threading.Thread.Sleep(2000)
        Else
            ' the open windows tell what stopped the request
            Throw New TimeoutException(command & ": " & String.Join(", ", OnUI(Function() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Text).ToArray)))
        End If
    End Sub

    ''' <summary>Clicks the tree node with that text, as a user does.</summary>
    Public Sub ClickTreeNode(ByVal text As String)
        Dim where As Point = OnUI(Function()
                                      _mainForm.BringToFront()
                                      Dim node As TreeNode = _mainForm.treeAP.Nodes.Find(text, True)(0)
                                      Return _mainForm.treeAP.PointToScreen(New Point(node.Bounds.Left + 5, node.Bounds.Top + node.Bounds.Height \ 2))
                                  End Function)
        Xdotool("mousemove " & where.X & " " & where.Y & " click 1")
    End Sub

    ''' <summary>Clicks a menu item or button of the main window without waiting for what it opens.</summary>
    Public Sub Click(ByVal item As Func(Of ToolStripItem))
        OnUI(Sub() _mainForm.BeginInvoke(New Action(Sub() item().PerformClick())))
    End Sub

    ''' <summary>Waits for the dialog with that title and closes it; gives the text of its controls.</summary>
    Public Function CloseDialog(ByVal title As String) As String
        Dim dialog As Form = Nothing
        If Not TestRoot.WaitFor(Function() OnUI(Function()
                                                    dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Text = title)
                                                    Return dialog IsNot Nothing
                                                End Function)) Then Throw New TimeoutException(title)
        Return OnUI(Function()
                        Dim text As String = String.Join(vbLf, dialog.Controls.Cast(Of Control).Select(Function(c) c.Text))
                        dialog.Close()
                        Return text
                    End Function)
    End Function

    Public Shared Sub Xdotool(ByVal arguments As String)
        Using run As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False})
            run.WaitForExit()
        End Using
    End Sub

    ''' <summary>The text of one column of a grid's rows.</summary>
    Public Function Column(ByVal grid As Func(Of DataGridView), ByVal columnName As String) As List(Of String)
        Return OnUI(Function() grid().Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(columnName).Value).Trim).ToList)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' hidden, so that the keys of the later tests go to their own program's main window
        OnUI(Sub() _mainForm.Hide())
        Root.Dispose()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of RunningProgram)
End Class
