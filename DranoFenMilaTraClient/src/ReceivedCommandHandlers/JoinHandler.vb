Namespace ReceivedCommandHandlers
''' <summary>
''' Reports a user entering the channel and adds that nickname to the list.
''' </summary>
Public Class JoinHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "JOIN"
    End Function

    ''' <summary>
    ''' Executes the command handler.
    ''' </summary>
    ''' <param name="args">Arguments containing the information necessary to execute the received command.</param>
    ''' <returns>True if the command was recognized and executed, False if it was not recognized and not executed.</returns>
    Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute
        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        ' The own join is not announced and does not update LastJoinedNickname, but it is still
        ' added to the list below.
        If args.Prefix <> args.Client.Nickname Then
            args.Client.LogMessage(String.Empty, String.Empty, args.Prefix & " kommt in den Chat.", IrcMessageStyle.MessageFromServer)
            args.Client.LastJoinedNickname = args.Prefix
        End If
        args.Client.Nicknames.Add(args.Prefix)
        ' Cleared because this handler has already logged its own message.
        args.LogToUser = False
        Return True
    End Function

End Class
End Namespace
