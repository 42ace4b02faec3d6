Namespace ReceivedCommandHandlers
Public Class LastSpokeHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "317"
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
        Dim message As String = String.Empty
        ' The first numeric word is the idle time and the second is the sign-on time; later words
        ' are ignored.
        For Each item As String In args.Parameters.Split(" "c)
            Dim number As Long
            If Long.TryParse(item, number) Then
                If message.Length = 0 Then
                    ' Format "g" gives the short form. For example, 3725 seconds gives "1:02:05".
                    message = "Zuletzt geschrieben vor " & TimeSpan.FromSeconds(number).ToString("g")
                Else
                    ' Unix seconds are converted to local time and formatted as full date and
                    ' time.
                    message &= ", angemeldet seit " & New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(number).ToLocalTime.ToString("F")
                    Exit For
                End If
            End If
        Next
        ' If no word is numeric, the command is not handled.
        If message.Length > 0 Then
            args.Client.LogMessage(args.Prefix, args.Parameters, message, IrcMessageStyle.MessageFromServer)
            args.LogToUser = False
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
