' Handles the ME command. The whole parameter text goes to the current recipient as an ACTION
' client-to-client message, and is echoed locally in the action-from-self style.
Namespace SendCommandHandlers
Public Class MeHandler
    Implements ISendCommandHandler

#Region " Public Members "

    Public ReadOnly Property CommandName() As String Implements ISendCommandHandler.CommandName
        Get
            Return "ME"
        End Get
    End Property

    Public Function Execute(ByVal args As SendCommandExecutionEventArgs) As Boolean _
            Implements ISendCommandHandler.Execute
        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        args.Client.SendClientToClientMessage(args.RecipientName, "ACTION", args.FullParametersText)
        args.Client.LogMessage(args.Client.Nickname, args.RecipientName, args.FullParametersText, IrcMessageStyle.ActionFromSelf)
        ' LogToUser is cleared because the echo above already shows the action.
        args.LogToUser = False
        Return True
    End Function

#End Region

End Class

End Namespace
