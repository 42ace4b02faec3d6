' Handles received NOTICE lines by logging their text as a server-style message with no recipient.
' A named sender is marked as whispered, and every NOTICE is claimed so the client logs nothing
' more for it.
Namespace ReceivedCommandHandlers

    '''<summary>
    ''' See <see cref="IReceivedCommandHandler" /> for more information.
    '''</summary>
    Public Class NoticeHandler

        Implements IReceivedCommandHandler

#Region " Constructors "

        '''<summary>
        ''' Creates a new <see cref="NoticeHandler" /> instance.
        '''</summary>
        Public Sub New()

        End Sub

#End Region

#Region " Public Instance Methods "

        Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

            Return (commandName = "NOTICE")

        End Function

        Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute

            If args Is Nothing Then Throw New ArgumentNullException("args")

            Dim source As String

            ' An empty prefix leaves the sender blank. This happens when a line has no ":" prefix
            ' or comes from "localhost".
            If args.Prefix.Length = 0 Then
                source = String.Empty
            Else
                source = args.Prefix & " (geflüstert)"
            End If

            args.Client.LogMessage(source, String.Empty, args.Text, IrcMessageStyle.MessageFromServer)

            ' The text was logged above, so the client's own logging of the raw line is turned
            ' off.
            args.LogToUser = False

            Return True

        End Function

#End Region

    End Class


End Namespace
