Namespace ReceivedCommandHandlers
Public Class AwayCommandHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean _
            Implements IReceivedCommandHandler.CanHandle
        Return commandName = "301"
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
        ' Parameters are split on single spaces without trimming; only exactly two words are
        ' handled.
        Dim parts() As String = args.Parameters.Split(" "c)
        If parts.Length = 2 Then
            Dim message As String
            If args.Text.Length = 0 Then
                message = "ist abwesend"
            Else
                message = "ist abwesend (" & args.Text & ")"
            End If
            ' The second word is the away user and is logged as sender. Example: "me nick" with
            ' Text "brb" gives "nick" with "ist abwesend (brb)".
            args.Client.LogMessage(parts(1), String.Empty, message, IrcMessageStyle.ActionFromForeignPartner)
            args.LogToUser = False
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
