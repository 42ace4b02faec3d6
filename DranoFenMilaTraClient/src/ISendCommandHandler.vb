''' <summary>
''' Pairs a fixed CommandName with Execute, which reports whether it handled it.
''' </summary>
Public Interface ISendCommandHandler
    ReadOnly Property CommandName() As String
    Function Execute(ByVal args As SendCommandExecutionEventArgs) As Boolean
End Interface
