' Handles received NICK lines for the IrcClient dispatcher. When the sender is in the client's
' nickname list, it takes the new name from the trailing text or else from the parameters. It then
' logs a German rename notice to the channel, replaces the list entry, and stops the client from
' logging the raw line again.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

Namespace ReceivedCommandHandlers

    '''<summary>
    ''' Processes received NICK messages.
    '''</summary>
    Public Class NickHandler

        Implements IReceivedCommandHandler

#Region " Constructors "

        '''<summary>
        ''' Creates a new <see cref="NickHandler" /> instance.
        '''</summary>
        Public Sub New()

        End Sub

#End Region

#Region " Public Instance Methods "

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.CanHandle" /> for more information.
        '''</summary>
        Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

            Return (commandName = "NICK")

        End Function


        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.Execute" /> for more information.
        '''</summary>
        Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute

            If args Is Nothing Then Throw New ArgumentNullException("args")

            ' Renames by senders that are not in the list are ignored, but the line still counts
            ' as handled.
            If (args.Client.Nicknames.Contains(args.Prefix)) Then

                Dim newNickname As String

                ' For ":bob!u@h NICK :robert" the client puts "robert" in Text. For "NICK robert"
                ' with no colon, Text is empty and Parameters holds "robert".
                If (args.Text.Length > 0) Then
                    newNickname = args.Text

                ElseIf (args.Parameters.Length > 0) Then
                    newNickname = args.Parameters

                Else
                    newNickname = Nothing
                End If

                If (newNickname IsNot Nothing) Then

                    If (args.Prefix = args.Client.Nickname) Then
                        args.Client.LogMessage(String.Empty, args.Client.ChannelName, String.Format("Du heißt jetzt {0}.", newNickname), IrcMessageStyle.MessageFromServer)

                    Else
                        args.Client.LogMessage(String.Empty, args.Client.ChannelName, String.Format("{0} heißt jetzt {1}.", args.Prefix, newNickname), IrcMessageStyle.MessageFromServer)
                    End If

                    ' Contains succeeded above, so IndexOf finds the old name and the new one
                    ' takes its position in the list.
                    args.Client.Nicknames(args.Client.Nicknames.IndexOf(args.Prefix)) = newNickname

                    'already logged above
                    args.LogToUser = False

                End If

            End If

            ' Returns True in every case, so no later handler in the client's list sees a NICK
            ' line.
            Return True

        End Function

#End Region

    End Class

End Namespace
