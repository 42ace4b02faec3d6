' Handles received PRIVMSG lines by logging them as messages from the foreign partner, with
' client-to-client framing removed. Framed text whose body starts with "action " is logged in the
' action style, and other framed text as a normal message. Each handled line also records its
' sender as the client's LastUsedNickname and is claimed, so the client does not log it again.
Imports System.Diagnostics.CodeAnalysis

Namespace ReceivedCommandHandlers

    '''<summary>
    ''' Processes the received PRIVMSG command.
    '''</summary>
    <SuppressMessage( _
        "Microsoft.Naming", _
        "CA1704:IdentifiersShouldBeSpelledCorrectly", _
        MessageId:="Priv")> _
    Public Class PrivMsgHandler

        Implements IReceivedCommandHandler

#Region " Constructors "

        '''<summary>
        ''' Creates a new <see cref="PrivMsgHandler" /> instance.
        '''</summary>
        Public Sub New()

        End Sub

#End Region

#Region " Public Instance Methods "

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.CanHandle" /> for more information.
        '''</summary>
        Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

            Return (commandName = "PRIVMSG")

        End Function

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.Execute" /> for more information.
        '''</summary>
        Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute

            If args Is Nothing Then Throw New ArgumentNullException("args")

            ' A leading control character marks a framed client-to-client message, such as the
            ' ChrW(1) framing that SendClientToClientMessage writes.
            If args.Text.Length > 0 AndAlso _
                  Char.IsControl(args.Text(0)) Then

                'eventuell sind das actions

                Dim actionText As String = args.Text.Substring(1)

                ' The closing control character is optional; without it the body is kept whole.
                If actionText.Length > 0 AndAlso _
                      Char.IsControl(actionText(actionText.Length - 1)) Then

                    'das letzte Controlzeichen löschen
                    actionText = actionText.Substring(0, actionText.Length - 1)

                End If

                ' The check ignores case. A framed "ACTION waves" becomes "waves", because the six
                ' characters of "action" are cut and the rest is trimmed.
                If actionText.ToLower().StartsWith("action ") Then

                    'das alles nur, wenn es mit "action " beginnt, ...

                    actionText = actionText.Substring("action".Length).Trim()

                    args.Client.LogMessage( _
                        args.Prefix, _
                        args.Parameters, _
                        actionText, _
                        IrcMessageStyle.ActionFromForeignPartner)

                Else
                    ' Framed text that is not an action is logged with only its framing characters
                    ' removed.
                    args.Client.LogMessage( _
                        args.Prefix, _
                        args.Parameters, _
                        actionText, _
                        IrcMessageStyle.MessageFromForeignPartner)
                End If

                'das hier ist der einfache Text
            Else
                args.Client.LogMessage( _
                    args.Prefix, _
                    args.Parameters, _
                    args.Text, _
                    IrcMessageStyle.MessageFromForeignPartner)
            End If

            ' Set for every PRIVMSG, so a line whose prefix was emptied leaves this as an empty
            ' string.
            args.Client.LastUsedNickname = args.Prefix

            args.LogToUser = False

            Return True

        End Function

#End Region

    End Class

End Namespace
