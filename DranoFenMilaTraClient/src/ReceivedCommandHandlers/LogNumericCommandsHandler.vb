Option Explicit On
Option Strict On
Option Infer Off

Imports System.Text

Namespace ReceivedCommandHandlers
''' <summary>
''' Matches every numeric command name, so it also matches 266, 301, 317, 332 and 333, which other
''' handlers take.
''' </summary>
Public Class LogNumericCommandsHandler
    Implements IReceivedCommandHandler

#Region " Public Methods "

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        If commandName Is Nothing Then
            Throw New ArgumentNullException("commandName")
        End If
        Dim number As Integer
        Return Integer.TryParse(commandName, number)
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
        Dim parts() As String = args.Parameters.Split(" "c)
        Dim message As New StringBuilder
        ' The first two words are skipped. Example: Parameters "me #chan 42 x" with Text "t" gives
        ' "42 x - t".
        For index As Integer = 2 To parts.Length - 1
            If message.Length > 0 Then
                message.Append(" "c)
            End If
            message.Append(parts(index))
        Next
        ' The " - " separator is added only between parameter words and Text.
        If message.Length > 0 AndAlso args.Text.Length > 0 Then
            message.Append(" - ")
        End If
        message.Append(args.Text)
        args.Client.LogMessage(args.Client.ChannelName, String.Empty, message.ToString, IrcMessageStyle.MessageFromServer)
        args.LogToUser = False
        Return True
    End Function

#End Region

End Class
End Namespace
