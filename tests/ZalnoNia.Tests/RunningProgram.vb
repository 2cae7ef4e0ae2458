''' <summary>
''' ZalnoNia started in this process as it starts itself: EntryPoint.main on its own thread,
''' which then runs the main form's message loop. Once a process: main keeps its state.
''' </summary>
Public Class RunningProgram
    Implements IDisposable

    Friend ReadOnly Root As New TestRoot(catalogue:=True)

    Public Sub New()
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Root.Dispose()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of RunningProgram)
End Class
