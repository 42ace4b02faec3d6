Namespace ReceivedCommandHandlers
''' <summary>
''' Shared by the 332 reply and the TOPIC command. Both log the topic and store it in Client.Topic.
''' </summary>
Public MustInherit Class TopicHandlerBase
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
        ' An empty prefix is logged as a plain server line; otherwise it is logged as an action by
        ' the user who changed the topic.
        If args.Prefix.Length = 0 Then
            ' Parameters is passed unchanged as the recipient.
            args.Client.LogMessage(args.Prefix, args.Parameters, "Thema: " & args.Text, IrcMessageStyle.MessageFromServer)
        Else
            args.Client.LogMessage(args.Prefix, args.Parameters, "ändert das Thema: " & args.Text, IrcMessageStyle.ActionFromForeignPartner)
        End If
        args.LogToUser = False
        ' The topic is stored after logging, even when Text is empty.
        args.Client.Topic = args.Text
        Return True
    End Function
End Class

Public Class TopicSetHandler
    Inherits TopicHandlerBase

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Overrides Function CanHandle(ByVal commandName As String) As Boolean
        Return commandName = "332"
    End Function
End Class

Public Class TopicChangedHandler
    Inherits TopicHandlerBase

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Overrides Function CanHandle(ByVal commandName As String) As Boolean
        Return commandName = "TOPIC"
    End Function
End Class
End Namespace
