Namespace ReceivedCommandHandlers
Public Class KickHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "KICK"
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
        ' Trimmed and double spaces reduced, so the kicked nick is the second word. Example:
        ' "#chan  nick" gives "nick".
        Dim message As String = args.Parameters.Trim.Replace("  ", " ")
        ' Needs at least two words. With only one word the command is reported as not handled and
        ' LogToUser is left unchanged.
        If message.IndexOf(" "c) > 0 Then
            Dim whom As String = message.Split(" "c)(1)
            If args.Text.Length = 0 Then
                message = args.Prefix & " kickt " & whom & " aus dem Chat."
            Else
                message = args.Prefix & " kickt " & whom & " aus dem Chat (" & args.Text & ")."
            End If
            args.Client.LogMessage(String.Empty, args.Client.ChannelName, message, IrcMessageStyle.MessageFromServer)
            ' The kicked nick is removed from the list, not the prefix.
            args.Client.Nicknames.Remove(whom)
            args.LogToUser = False
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
