''' <summary>
''' Line-based connection: Send writes a line, CheckInput polls input, and events report lines,
''' idleness and closing.
''' </summary>
Public Interface ITextLineClient
    Event ReceivedLine As EventHandler(Of TransferredLineEventArgs)
    Event SentLine As EventHandler(Of TransferredLineEventArgs)
    Event Idle As EventHandler
    Event Closed As EventHandler
    ReadOnly Property HostName() As String
    Sub CheckInput()
    Sub Send(ByVal line As String)
    Sub Close()
End Interface
