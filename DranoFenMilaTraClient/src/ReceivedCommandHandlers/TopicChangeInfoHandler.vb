Imports System.Diagnostics.CodeAnalysis

Namespace ReceivedCommandHandlers
Public Class TopicChangeInfoHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "333"
    End Function
    ''' <summary>
    ''' Executes the command handler.
    ''' </summary>
    ''' <param name="args">Arguments containing the information necessary to execute the received command.</param>
    ''' <returns>True if the command was recognized and executed, False if it was not recognized and not executed.</returns>
    <SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute
        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        Dim parts() As String = args.Parameters.Split(" "c)
        ' Expects four words: the third names who set the topic, and the fourth is the time in
        ' Unix seconds.
        If parts.Length = 4 Then
            Try
                ' A non-numeric or out-of-range time throws into the Catch, which reports the
                ' command as not handled. The date is formatted with the current culture.
                args.Client.LogMessage(String.Empty, String.Empty, String.Format("Das Thema wurde von {0} am {1} gesetzt.", parts(2), GetLocalTimeFromUtcSeconds(CType(parts(3), Long))), IrcMessageStyle.MessageFromServer)
                args.LogToUser = False
                Return True
            Catch
                Return False
            End Try
        Else
            Return False
        End If
    End Function
End Class
End Namespace
