Option Explicit On
Option Strict On
Option Infer Off

Namespace ReceivedCommandHandlers
''' <summary>
''' On the 266 reply this joins the channel, but only if it is not yet joined.
''' </summary>
Public Class EnableJoinCommandHandler
    Implements IReceivedCommandHandler

#Region " Public Methods "

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "266"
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
        If Not args.Client.IsJoined Then
            args.Client.JoinChannel()
        End If
        ' The command is reported as not handled, and LogToUser is left unchanged.
        Return False
    End Function

#End Region

End Class
End Namespace
