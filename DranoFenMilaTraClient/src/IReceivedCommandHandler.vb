''' <summary>
''' CanHandle tests a received command name; Execute returns whether it was handled.
''' </summary>
Public Interface IReceivedCommandHandler
    Function CanHandle(ByVal commandName As String) As Boolean
    Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean
End Interface
