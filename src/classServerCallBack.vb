''' <summary>
''' Turns three server callback interfaces into .NET events: each interface method at once raises a
''' matching event with the same arguments. Handlers therefore run synchronously inside the server's
''' call. None of the classes keeps state, nothing is raised until the interface method is called,
''' and an event with no handlers does nothing.
''' </summary>
Public Class MyServerStatusCallBack
    Implements TELTANORSystem.TELTANORNetBase.IServerStatus

    Public Event Notify(ByVal sender As Object, ByVal msg As String)
    Public Event Progress(ByVal sender As Object, percentage As Integer, ByVal msg As String)
    Public Event CloseProgress(ByVal sender As Object)
    Public Event StartProgress(ByVal sender As Object)


    Public Sub NotifyClient(ByVal sender As Object, ByVal Msg As String) Implements TELTANORSystem.TELTANORNetBase.IServerStatus.NotifyClient
        RaiseEvent Notify(sender, Msg)
    End Sub
    Public Sub NotifyCloseProgress(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IServerStatus.NotifyCloseProgress
        RaiseEvent CloseProgress(sender)
    End Sub
    Public Sub NotifyStartProgress(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IServerStatus.NotifyStartProgress
        RaiseEvent StartProgress(sender)
    End Sub
    ''' <summary>
    ''' The percentage is passed on unchanged, with no range check here.
    ''' </summary>
    Public Sub NotifyProgress(ByVal sender As Object, ByVal percentage As Integer, ByVal Msg As String) Implements TELTANORSystem.TELTANORNetBase.IServerStatus.NotifyProgress
        RaiseEvent Progress(sender, percentage, Msg)
    End Sub
End Class


Public Class MyServerTimerCallBack
    Implements TELTANORSystem.TELTANORNetBase.IServerTimerCallBack

    Public Event ServerTimerTick()

    ''' <summary>
    ''' Tick carries no data, so ServerTimerTick handlers must read any state they need themselves.
    ''' </summary>
    Public Sub Tick() Implements TELTANORSystem.TELTANORNetBase.IServerTimerCallBack.Tick
        RaiseEvent ServerTimerTick()
    End Sub

End Class


''' <summary>
''' Turns the server's answers to settings and master file requests into events, raised on the
''' thread that made the call.
''' </summary>
Public Class MyXDSCallBack
    Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack

    Public Event DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET)
    Public Event DoneGettingMF(ByVal sender As Object)

    ''' <summary>
    ''' Handlers receive the same array reference the server passed, so a change made by one handler
    ''' is seen by the ones after it.
    ''' </summary>
    Public Sub SettingsReceived(ByVal sender As Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.SettingsReceived
        RaiseEvent DoneGettingSettings(sender, settingsEntry)
    End Sub
    Public Sub MasterfilesReceived(ByVal sender As Object) Implements TELTANORSystem.TELTANORNetBase.IXDSCallBack.MasterfilesReceived
        RaiseEvent DoneGettingMF(sender)
    End Sub
End Class
