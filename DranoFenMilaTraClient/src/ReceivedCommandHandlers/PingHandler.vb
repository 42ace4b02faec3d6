#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

Namespace ReceivedCommandHandlers

    '''<summary>
    ''' Handles the PING message.
    '''</summary>
    Public Class PingHandler

        Implements IReceivedCommandHandler

#Region " Constructors "

        '''<summary>
        ''' Creates a new <see cref="PingHandler" /> instance.
        '''</summary>
        Public Sub New()

        End Sub

#End Region

#Region " Public Instance Methods "

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.CanHandle" /> for more information.
        '''</summary>
        Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

            Return (commandName = "PING")

        End Function

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.Execute" /> for more information.
        '''</summary>
        Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute

            If args Is Nothing Then Throw New ArgumentNullException("args")

            ' The PONG is queued, so it goes out on the next Idle of the text client. The token is
            ' echoed, e.g. "PING :abc" and "PING abc" are answered with "PONG abc".
            If args.Text.Length > 0 Then
                args.Client.PostCommand("PONG " & args.Text)
            Else
                args.Client.PostCommand("PONG " & args.Parameters)
            End If

            ' Ping traffic never reaches the user's log.
            args.LogToUser = False

            Return True

        End Function

#End Region

    End Class

End Namespace
