Namespace ReceivedCommandHandlers
''' <summary>
''' Shared handling for QUIT and PART: one message, then the nickname is removed from the list.
''' Subclasses only choose the command name.
''' </summary>
Public MustInherit Class LeaveHandlerBase
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public MustOverride Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

    ''' <summary>
    ''' Executes the command handler.
    ''' </summary>
    ''' <param name="args">Arguments containing the information necessary to execute the received command.</param>
    ''' <returns>True if the command was recognized and executed, False if it was not recognized and not executed.</returns>
    Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute
        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        Dim message As String
        ' The reason appears in parentheses only when Text is not empty. Example: prefix "x" and
        ' Text "bye" give "x verlässt den Chat (bye)."
        If args.Text.Length = 0 Then
            message = args.Prefix & " verlässt den Chat."
        Else
            message = args.Prefix & " verlässt den Chat (" & args.Text & ")."
        End If
        ' Logged with the channel name as recipient.
        args.Client.LogMessage(String.Empty, args.Client.ChannelName, message, IrcMessageStyle.MessageFromServer)
        args.Client.Nicknames.Remove(args.Prefix)
        ' Cleared since the leave message was logged here.
        args.LogToUser = False
        Return True
    End Function
End Class

Public Class QuitHandler
    Inherits LeaveHandlerBase

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Overrides Function CanHandle(ByVal commandName As String) As Boolean
        Return commandName = "QUIT"
    End Function
End Class

Public Class PartHandler
    Inherits LeaveHandlerBase

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Overrides Function CanHandle(ByVal commandName As String) As Boolean
        Return commandName = "PART"
    End Function
End Class
End Namespace
